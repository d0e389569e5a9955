Imports System.IO
Public Class FormBackground
    ''' <summary>
    ''' Stays True until Load has filled the controls, so setting NumericUpDown1.Value there does
    ''' not redraw the saved picture.
    ''' </summary>
    Dim m_blockEvents As Boolean = True 'used to prevent events from running
    Private _myBackgroundProperties As New BackgroundProperties 'used to pass and return changes
    ''' <summary>
    ''' Kept unfaded so every opacity change starts from the same source picture.
    ''' </summary>
    Private _originalBackgroundImage As Image 'storage for background picture before opacity changes

    Public Property MyBackgroundProperties() As BackgroundProperties
        Get
            Return _myBackgroundProperties
        End Get
        Set(ByVal Value As BackgroundProperties)
            _myBackgroundProperties = Value
        End Set
    End Property

    Public Property OriginalBackgroundImage() As Image
        Get
            Return _originalBackgroundImage
        End Get
        Set(ByVal Value As Image)
            _originalBackgroundImage = Value
        End Set
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        'Add font changes for Windows desktop users
        Dim OurFont As Font = SystemFonts.MessageBoxFont
        ' A new Font is built from the system message box font. With AutoScaleMode.Font, the
        ' layout scales to match it.
        Me.Font = New System.Drawing.Font(OurFont.Name, OurFont.Size, OurFont.Style)
        Me.SuperTooltip1.DefaultFont = New System.Drawing.Font(OurFont.Name, OurFont.Size, OurFont.Style)
    End Sub

    'Help events
    Private Sub FormBackground_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling stops the help button's pointer mode and opens the help page at once.
        e.Cancel = True
        Help.ShowHelp(Me, Application.StartupPath + FormWorkspace.HelpFile, "AddBackground.htm")
    End Sub
    Private Sub FormBackground_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, Application.StartupPath + FormWorkspace.HelpFile, "AddBackground.htm")
    End Sub
    'Keystokes handled here
    Private Sub FormBackground_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' KeyPreview is set, so the form sees Ctrl+V even when a child control has focus.
        If e.Control AndAlso e.KeyCode = Keys.V Then 'paste a picture as background
            PasteImage()
        End If
    End Sub

    Private Sub FormBackground_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'populate the form with existing properties
        If MyBackgroundProperties.OriginalImage IsNot Nothing Then
            OriginalBackgroundImage = MyBackgroundProperties.OriginalImage
        End If
        'load from the background image, which may or may not have opacity changes
        If MyBackgroundProperties.MyBackgroundImage IsNot Nothing Then
            ' The saved picture already has its opacity applied, so it is shown as is rather than
            ' rebuilt.
            Me.PictureBox1.Image = MyBackgroundProperties.MyBackgroundImage 'display the picture
        End If
        ' NumericUpDown throws if the value lies outside its Minimum and Maximum, which are not
        ' set here, so 0 to 100.
        NumericUpDown1.Value = MyBackgroundProperties.Opacity
        CheckBoxVisible.Checked = MyBackgroundProperties.Visible
        CheckBoxFirstPage.Checked = MyBackgroundProperties.FirstPageOnly
        'set the radio buttons
        Select Case MyBackgroundProperties.Stretch
            Case 1
                Me.RadioButton1.Checked = True
            Case 2
                Me.RadioButton2.Checked = True
            Case 3
                Me.RadioButton3.Checked = True
        End Select
        'enable events
        m_blockEvents = False
    End Sub

    Private Sub ButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        ' Only the display is cleared. OriginalBackgroundImage keeps the old picture, so a later
        ' opacity change redraws it.
        Me.PictureBox1.Image = Nothing
    End Sub

    Private Sub ButtonSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelect.Click
        OpenPictureFile()
    End Sub

    Private Sub OpenPictureFile()
        'opens a file dialog for user to pick an image
        Using F As New OpenFileDialog
            Dim result As DialogResult
            F.ValidateNames = True
            F.InitialDirectory = FileUtilities.AcquireClipartFolder()
            F.Filter = "Images Files (*.bmp;*.emf;*.gif;*.jpg;*.png;*.tif;*.wmf)|*.bmp;*.emf;*.gif;*.jpg;*.png;*.tif;*.tiff;*.wmf"
            result = F.ShowDialog(Me)
            If result = Windows.Forms.DialogResult.OK Then
                'load the new picture into the image property
                If File.Exists(F.FileName) Then
                    Try
                        ' GDI+ raises OutOfMemoryException when the file is not a readable image,
                        ' which the first Catch handles.
                        Dim bmp As New Bitmap(F.FileName)
                        OriginalBackgroundImage = bmp
                        Me.PictureBox1.Image = OriginalBackgroundImage
                        ChangeOpacity()
                    Catch ex As OutOfMemoryException
                        Utilities.ShowWarningMessage("Picture could not be opened.")
                    Catch ex As FileNotFoundException
                        Utilities.ShowWarningMessage("Picture could not be opened.")
                    End Try
                Else
                    Utilities.ShowWarningMessage("Picture file cannot be found.")
                End If
                'save the clipart location in Settings for next time
                If Path.GetDirectoryName(F.FileName) <> FormWorkspace.AppSettings.ClipartFolder Then
                    FormWorkspace.AppSettings.ClipartFolder = Path.GetDirectoryName(F.FileName)
                End If
            End If
        End Using
    End Sub
    Private Sub PasteImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteImageToolStripMenuItem.Click
        PasteImage()
    End Sub

    Private Sub PasteImage()
        Try
            ' Finally restores the cursor even when reading the clipboard or a file throws.
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim clipboard As System.Windows.Forms.IDataObject = If(System.Windows.Forms.Clipboard.GetDataObject, New DataObject)
            Dim img As Image = Nothing

            'The image we will paste depends on the format of the clipboard data and where the data came from.
            'we first check for images pasted as a file (for example from the Windows Explorer)
            'NOTE: Files paste by Word into Microsoft Office apps. will be metafiles, not an image file type
            If clipboard.GetDataPresent(DataFormats.FileDrop) Then
                'an image file was pasted to the clipboard. This will always 
                'have a file name, so we parse the file name and create an 
                'image from the file.
                Dim filenames() As String = _
                    clipboard.GetData(DataFormats.FileDrop)
                ' Only the first of several dropped files is used.
                Dim fileName As String = filenames(0)
                If ImageUtilities.IsAnImageFile(fileName) Then
                    img = Image.FromFile(fileName)
                End If
                ' Else we check for image data copied from another source 
            Else
                ' When the clipboard holds both an enhanced metafile and a bitmap, the metafile is
                ' converted. The bitmap is taken only when the metafile cannot be read.
                If clipboard.GetDataPresent(DataFormats.EnhancedMetafile) Then
                    ' Need to keep metafiles in their original vector format, or they will print at low dpi
                    img = GetMetaFileImage()
                    If img Is Nothing AndAlso System.Windows.Forms.Clipboard.ContainsImage Then
                        img = System.Windows.Forms.Clipboard.GetImage
                    End If
                Else
                    If System.Windows.Forms.Clipboard.ContainsImage Then
                        'the pasted item can be converted to a bitmap
                        img = System.Windows.Forms.Clipboard.GetImage
                    End If
                End If

            End If
            If img IsNot Nothing Then
                OriginalBackgroundImage = img
                Me.PictureBox1.Image = OriginalBackgroundImage
                ChangeOpacity()
            End If
        Finally
            'restore the cursor
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Function GetMetaFileImage() As Image
        Dim MetafileHandle As IntPtr
        Dim metafile As System.Drawing.Imaging.Metafile = Nothing
        Dim bmp As Bitmap = Nothing
        Dim Trimmed As Image = Nothing
        Dim oWidth As Integer
        Dim oHeight As Integer
        Dim nWidth As Integer
        Dim nHeight As Integer
        Dim scaled As Image = Nothing
        Try
            ' open the clipboard
            If NativeMethods.OpenClipboard(Me.Handle) Then
                ' if the data format we want is stored in the clipboard 
                If NativeMethods.IsClipboardFormatAvailable(NativeMethods.CF_ENHMETAFILE) Then
                    ' load the data into an IntPtr object.
                    MetafileHandle = NativeMethods.GetClipboardData(NativeMethods.CF_ENHMETAFILE)
                    ' close the clipboard.
                    NativeMethods.CloseClipboard()
                    'see if we have any luck loading the handle into a metafile
                    Try
                        ' With False the handle stays with the clipboard, so disposing the Metafile
                        ' in Finally does not delete it.
                        metafile = New System.Drawing.Imaging.Metafile(MetafileHandle, False)
                    Catch ex As System.ArgumentException
                        Utilities.ShowInfoMessage(Me, "Cannot convert the current clipboard data to an image.")
                        Return Nothing
                    End Try
                    'create a bitmap in the same size as the metafile
                    Dim mhdr As System.Drawing.Imaging.MetafileHeader = metafile.GetMetafileHeader()
                    oWidth = mhdr.Bounds.Width
                    oHeight = mhdr.Bounds.Height
                    'create a bitmap in the same resolution and size as the metafile
                    nWidth = mhdr.Bounds.Width
                    nHeight = mhdr.Bounds.Height
                    ' No alpha channel, and the White clear turns transparent areas white, which
                    ' CropImageWhiteSpace then trims.
                    bmp = New System.Drawing.Bitmap(nWidth, nHeight, Imaging.PixelFormat.Format32bppRgb)
                    Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White) 'Clear the background to white
                    'Copy the metafile to the bitmap with high quality
                    Dim srcrect As New Rectangle(0, 0, oWidth, oHeight)
                    Dim destrect As New Rectangle(0, 0, nWidth, nHeight)
                    g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                    g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g.DrawImage(metafile, destrect, srcrect, GraphicsUnit.Pixel)
                    End Using
                    'set resolution, trim whitespace, and scale image
                    bmp.SetResolution(1200, 1200)
                    Trimmed = ImageUtilities.CropImageWhiteSpace(bmp)
                    scaled = ImageUtilities.ScaleImage(Trimmed, Trimmed.Size.Width \ 6, Trimmed.Size.Height \ 6, False)
                Else
                    NativeMethods.CloseClipboard()
                End If
            End If
            If scaled Is Nothing Then Return Nothing
            ' A clone is returned because Finally disposes scaled and every other intermediate
            ' image.
            Return scaled.Clone
        Finally
            If metafile IsNot Nothing Then
                metafile.Dispose()
            End If
            If bmp IsNot Nothing Then
                bmp.Dispose()
            End If
            If scaled IsNot Nothing Then
                scaled.Dispose()
            End If
            If Trimmed IsNot Nothing Then
                Trimmed.Dispose()
            End If
        End Try

    End Function

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If m_blockEvents Then Return
        'sets the image opacity
        ChangeOpacity()
    End Sub

    Private Sub ChangeOpacity()
        If OriginalBackgroundImage IsNot Nothing Then
            ' Opacity is always applied to a copy of the unfaded original, so repeated changes
            ' never compound. For example, 50 then 40 gives 40% (0.4), not 20%.
            Me.PictureBox1.Image = ImageUtilities.SetImageOpacity(OriginalBackgroundImage.Clone, _
               CDbl(NumericUpDown1.Value) * 0.01)
        End If
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ' Both the faded display image and the unfaded original go back, so reopening can show the
        ' first and refade from the second.
        MyBackgroundProperties.MyBackgroundImage = Me.PictureBox1.Image
        MyBackgroundProperties.OriginalImage = OriginalBackgroundImage
        MyBackgroundProperties.Opacity = NumericUpDown1.Value
        MyBackgroundProperties.Visible = CheckBoxVisible.Checked
        MyBackgroundProperties.FirstPageOnly = CheckBoxFirstPage.Checked
        ' Select Case True takes the first checked button.
        Select Case True
            Case RadioButton1.Checked
                MyBackgroundProperties.Stretch = 1
            Case RadioButton2.Checked
                MyBackgroundProperties.Stretch = 2
            Case RadioButton3.Checked
                MyBackgroundProperties.Stretch = 3
        End Select
        'save for next time
        FormWorkspace.AppSettings.MyBackgroundProperties = DirectCast(MyBackgroundProperties.Clone, BackgroundProperties)
    End Sub

    ''' <summary>
    ''' This runs for every button that gains or loses its check. Padding always follows whichever
    ''' button is checked now.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged
        PictureBoxPadding()
    End Sub

    Private Sub PictureBoxPadding()
        'sets the padding to indicate background options
        Dim p As New Padding
        ' The preview inset grows as the stretch shrinks: 0 for page edges, 10 for printable area,
        ' 20 for margins.
        Select Case True
            Case RadioButton1.Checked
                p.All = 10
            Case RadioButton2.Checked
                p.All = 20
            Case RadioButton3.Checked
                p.All = 0
        End Select
        Me.PictureBox1.Padding = p
        Me.PictureBox1.Refresh()
    End Sub

#Region "MouseOver"
    ''' <summary>
    ''' Swaps the help icon for its highlighted version while the pointer is over it.
    ''' </summary>
    Private Sub PictureBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseEnter
        'changes the images to show highlights for most buttons
        Dim P As PictureBox = DirectCast(sender, PictureBox)
        P.Image = My.Resources.localhelphot
    End Sub

    Private Sub PictureBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseLeave
        'changes the images to show highlights for most buttons
        Dim P As PictureBox = DirectCast(sender, PictureBox)
        P.Image = My.Resources.localhelp
    End Sub
#End Region

End Class
