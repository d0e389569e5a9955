' A Windows Forms user control that hands its own buttons, text box, combo box and list boxes to
' the Keyoti thesaurus through IThesaurusControl. Search text moves around a loop: Enter or Find
' appends it to the looked-up combo box, picking a combo entry writes it back to the search box,
' and double-clicking a synonym sets the search text and clicks the lookup button. Load and every
' search-text change arm Timer1, whose tick clears the results when the search text has no
' letters. Copy puts the trimmed replacement on the clipboard and then clicks cancel.
Namespace Basic
Partial Public Class CustomThesaurusControl
    Implements Keyoti.Thesaurus.Windows.IThesaurusControl

    ''' <summary>
    ''' Each control property returns the same field the handlers below use, so the library and this
    ''' control act on one shared set of controls.
    ''' </summary>
    Public ReadOnly Property ReplaceButton() As System.Windows.Forms.Button Implements Keyoti.Thesaurus.Windows.IThesaurusControl.ReplaceButton
        Get
            Return Me.MyReplaceButton
        End Get
    End Property

    Public ReadOnly Property LookUpButton() As System.Windows.Forms.Button Implements Keyoti.Thesaurus.Windows.IThesaurusControl.LookUpButton
        Get
            Return Me.MyLookupButton
        End Get
    End Property

    Public ReadOnly Property CancelButton() As System.Windows.Forms.Button Implements Keyoti.Thesaurus.Windows.IThesaurusControl.CancelButton
        Get
            Return Me.MyCancelButton
        End Get
    End Property

    Public ReadOnly Property PreviousButton() As System.Windows.Forms.Button Implements Keyoti.Thesaurus.Windows.IThesaurusControl.PreviousButton
        Get
            Return Me.MyPreviousButton
        End Get
    End Property

    Public ReadOnly Property ReplaceTextBox() As System.Windows.Forms.TextBox Implements Keyoti.Thesaurus.Windows.IThesaurusControl.ReplaceTextBox
        Get
            Return Me.MyReplaceTextBox
        End Get
    End Property


    Public ReadOnly Property LookUpListComboBox() As System.Windows.Forms.ComboBox Implements Keyoti.Thesaurus.Windows.IThesaurusControl.LookUpListComboBox
        Get
            Return Me.MyLookedUpList
        End Get
    End Property

    Public ReadOnly Property MeaningsListBox() As System.Windows.Forms.ListBox Implements Keyoti.Thesaurus.Windows.IThesaurusControl.MeaningsListBox
        Get
            Return Me.MyMeaningsListBox
        End Get
    End Property


    Public ReadOnly Property SynonymsListBox() As System.Windows.Forms.ListBox Implements Keyoti.Thesaurus.Windows.IThesaurusControl.SynonymsListBox
        Get
            Return Me.MySynonymsListBox
        End Get
    End Property

  
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub CustomThesaurusControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Arming the timer at load makes the first tick check the initial search text as well.
        Timer1.Enabled = True
    End Sub

    Private Sub TextBoxSearchTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxSearch.TextChanged
        ' Setting Enabled on a Forms timer that is already running does not restart it, so the
        ' check runs at the next tick, not after the last keystroke.
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disarming first gives one check per arming.
        Timer1.Enabled = False
        If StringUtilities.HasLetters(TextBoxSearch.Text) = False Then
            ' DataSource is cleared before Items.Clear because a ListBox throws if Items is
            ' changed while a DataSource is bound.
            MyMeaningsListBox.DataSource = Nothing
            MyMeaningsListBox.Items.Clear()
            MySynonymsListBox.DataSource = Nothing
            MySynonymsListBox.Items.Clear()
            MyReplaceTextBox.Text = String.Empty

        End If
    End Sub

    ''' <summary>
    ''' These Shadows members only forward to the base control, so the interface reads and writes
    ''' the control's real layout state.
    ''' </summary>
    Public Shadows Property Dock() As System.Windows.Forms.DockStyle Implements Keyoti.Thesaurus.Windows.IThesaurusControl.Dock
        Get
            Return MyBase.Dock
        End Get
        Set(ByVal Value As System.Windows.Forms.DockStyle)
            MyBase.Dock = Value
        End Set
    End Property

    Public Shadows ReadOnly Property IsDisposed() As Boolean Implements Keyoti.Thesaurus.Windows.IThesaurusControl.IsDisposed
        Get
            Return MyBase.IsDisposed
        End Get
    End Property

    Public Shadows Property Location() As System.Drawing.Point Implements Keyoti.Thesaurus.Windows.IThesaurusControl.Location
        Get
            Return MyBase.Location
        End Get
        Set(ByVal Value As System.Drawing.Point)
            MyBase.Location = Value
        End Set
    End Property

    Public Shadows Property Size() As System.Drawing.Size Implements Keyoti.Thesaurus.Windows.IThesaurusControl.Size
        Get
            Return MyBase.Size
        End Get
        Set(ByVal Value As System.Drawing.Size)
            MyBase.Size = Value
        End Set
    End Property

    Public Shadows Property TabIndex() As Integer Implements Keyoti.Thesaurus.Windows.IThesaurusControl.TabIndex
        Get
            Return MyBase.TabIndex
        End Get
        Set(ByVal Value As Integer)
            MyBase.TabIndex = Value
        End Set
    End Property


    Private Sub MySynonymsListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MySynonymsListBox.DoubleClick
        ' CStr turns a Nothing selection into an empty string. PerformClick raises the lookup
        ' button's Click, so its handlers run as if the user had clicked.
        TextBoxSearch.Text = CStr(MySynonymsListBox.SelectedValue)
        MyLookupButton.PerformClick()
    End Sub

    Private Sub MyLookedUpList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyLookedUpList.SelectedIndexChanged
        ' Writing the search box raises TextChanged, which arms the timer again.
        TextBoxSearch.Text = MyLookedUpList.Text
    End Sub

    Private Sub TextBoxSearchKeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxSearch.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Nothing checks for duplicates or empty text, so each Enter adds another entry even
            ' for a repeated word.
            MyLookedUpList.Items.Add(TextBoxSearch.Text)
            MyLookedUpList.Text = TextBoxSearch.Text
        End If

    End Sub

    Private Sub ButtonFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFind.Click
        MyLookedUpList.Items.Add(TextBoxSearch.Text)
        MyLookedUpList.Text = TextBoxSearch.Text
    End Sub

    Private Sub ButtonCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCopy.Click
        ' Trim drops surrounding whitespace, so "  happy " is copied as "happy". The one-argument
        ' SetDataObject does not keep the data after the application exits.
        Clipboard.SetDataObject(MyReplaceTextBox.Text.Trim)
        MyCancelButton.PerformClick()
    End Sub
End Class
End Namespace
