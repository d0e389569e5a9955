Imports System.ComponentModel
Imports System.IO

Public Class FormImportWordList

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim f As Font = SystemFonts.MessageBoxFont
        ' Child controls without their own font inherit this one.
        Me.Font = New Font(f.Name, f.Size, f.Style)

        SuperTooltip1.DefaultFont = New Font(f.Name, f.Size, f.Style)

    End Sub

    Private Sub FormImportWordList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Set default options
        ComboBoxDelimiter.SelectedIndex = My.Forms.FormWorkspace.AppSettings.DelimiterIndex

        ' Each saved value is an item index: 0 Words, 1 Levels, 2 Classifications, 3 Clues 1, 4
        ' Clues 2, 5 Clues 3, 6 None. Reordering the items changes what saved defaults mean, and a
        ' value outside -1 to 6 throws here.
        ComboBoxCol1.SelectedIndex = My.Forms.FormWorkspace.AppSettings.ImportWordListColumnSettings.Column1
        ComboBoxCol2.SelectedIndex = My.Forms.FormWorkspace.AppSettings.ImportWordListColumnSettings.Column2
        ComboBoxCol3.SelectedIndex = My.Forms.FormWorkspace.AppSettings.ImportWordListColumnSettings.Column3
        ComboBoxCol4.SelectedIndex = My.Forms.FormWorkspace.AppSettings.ImportWordListColumnSettings.Column4
        ComboBoxCol5.SelectedIndex = My.Forms.FormWorkspace.AppSettings.ImportWordListColumnSettings.Column5
        ComboBoxCol6.SelectedIndex = My.Forms.FormWorkspace.AppSettings.ImportWordListColumnSettings.Column6

    End Sub

#Region "Help"
    Private Sub FormImportWordList_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked

        'For the HelpButtonClicked event to be raised, you must set the HelpButton property to True on your form, 
        'and you must set both the MaximizeBox and MinimizeBox properties to False
        e.Cancel = True

        ' The path is built by plain concatenation, so HelpFile must begin with a path separator.
        Help.ShowHelp(Me, System.Windows.Forms.Application.StartupPath + My.Forms.FormWorkspace.HelpFile, "ImportWordList.htm")

    End Sub

    ''' <summary>
    ''' Raised for F1 and for the help button when its click is not cancelled.
    ''' </summary>
    Private Sub FormImportWordList_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested

        'If the help button is NOT present, use the getHelp link to show the help
        Help.ShowHelp(Me, System.Windows.Forms.Application.StartupPath + My.Forms.FormWorkspace.HelpFile, "ImportWordList.htm")

    End Sub
#End Region

#Region "Search for file..."

    Private Sub ButtonFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFile.Click
        SelectFileForImport()
    End Sub

    Private Sub SelectFileForImport()

        Dim selectedFile As String = String.Empty

        Using FileDialog As New OpenFileDialog()

            ' Set open file dialog box settings
            FileDialog.ValidateNames = True

            'I think the default directory of the OpenFileDialog should be writable...
            FileDialog.InitialDirectory = FileUtilities.AcquireImportExportFolderWordLists()

            FileDialog.Filter = "Text (*.txt)|*.txt"

            If FileDialog.ShowDialog() = DialogResult.OK Then
                selectedFile = FileDialog.FileName
            End If

            ' A cancelled dialog leaves selectedFile empty, which clears any path already in the
            ' box.
            TextBoxFile.Text = selectedFile

        End Using

    End Sub

#End Region

#Region "Local Help"
    Private Sub PictureBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter, PictureBox2.MouseEnter
        Dim PictureBox As PictureBox = CType(sender, PictureBox)
        PictureBox.Image = My.Resources.localhelphot
    End Sub

    Private Sub PictureBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave, PictureBox2.MouseLeave
        Dim PictureBox As PictureBox = CType(sender, PictureBox)
        PictureBox.Image = My.Resources.localhelp
    End Sub

#End Region

    ''' <summary>
    ''' ButtonOk closes the dialog with OK after this runs, so defaults are saved only on Import.
    ''' Cancel leaves them unchanged.
    ''' </summary>
    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOk.Click

        'Set default options
        My.Forms.FormWorkspace.AppSettings.DelimiterIndex = ComboBoxDelimiter.SelectedIndex

        ' SelectedIndex is -1 when the typed text matches no item. That -1 is saved and clears the
        ' selection on the next load.
        My.Forms.FormWorkspace.AppSettings.ImportWordListColumnSettings.Column1 = ComboBoxCol1.SelectedIndex
        My.Forms.FormWorkspace.AppSettings.ImportWordListColumnSettings.Column2 = ComboBoxCol2.SelectedIndex
        My.Forms.FormWorkspace.AppSettings.ImportWordListColumnSettings.Column3 = ComboBoxCol3.SelectedIndex
        My.Forms.FormWorkspace.AppSettings.ImportWordListColumnSettings.Column4 = ComboBoxCol4.SelectedIndex
        My.Forms.FormWorkspace.AppSettings.ImportWordListColumnSettings.Column5 = ComboBoxCol5.SelectedIndex
        My.Forms.FormWorkspace.AppSettings.ImportWordListColumnSettings.Column6 = ComboBoxCol6.SelectedIndex

    End Sub

End Class
