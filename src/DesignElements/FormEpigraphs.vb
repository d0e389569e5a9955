Namespace DesignElements
    ''' <summary>
    ''' Picks the epigraph of an element: the active quotations of the epigraphs file are listed,
    ''' a click (or Random) copies one into the text box, which can also be edited. The caller
    ''' puts the current text in TextBoxSelectedEpigraph before showing the form and reads it back
    ''' on OK.
    ''' </summary>
    Public Class FormEpigraphs

        Public Sub New()
            ' This call is required by the designer.
            InitializeComponent()

            Dim msgFont As Font = SystemFonts.MessageBoxFont
            Me.Font = New Font(msgFont.Name, msgFont.Size, msgFont.Style)
        End Sub

        Private Sub FormEpigraphs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ListBoxEpigraphs.Items.Clear()
            Dim epigraphs As ArrayList = XmlUtilities.GetCustomTextCollection(FileUtilities.AcquireEpigraphsFilePath())
            If epigraphs IsNot Nothing Then
                For Each text As Object In epigraphs
                    ListBoxEpigraphs.Items.Add(CStr(text))
                Next
            End If
            ButtonRandom.Enabled = ListBoxEpigraphs.Items.Count > 0

            ' The current text is selected in the list when it is one of the quotations.
            Dim index As Integer = ListBoxEpigraphs.Items.IndexOf(TextBoxSelectedEpigraph.Text)
            If index >= 0 Then ListBoxEpigraphs.SelectedIndex = index
        End Sub

        Private Sub ListBoxEpigraphs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxEpigraphs.SelectedIndexChanged
            If ListBoxEpigraphs.SelectedItem IsNot Nothing Then
                TextBoxSelectedEpigraph.Text = CStr(ListBoxEpigraphs.SelectedItem)
            End If
        End Sub

        Private Sub ListBoxEpigraphs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxEpigraphs.DoubleClick
            If ListBoxEpigraphs.SelectedItem IsNot Nothing Then
                DialogResult = DialogResult.OK
            End If
        End Sub

        Private Sub ButtonRandom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonRandom.Click
            If ListBoxEpigraphs.Items.Count > 0 Then
                ListBoxEpigraphs.SelectedIndex = Utilities.GetNewRandom(ListBoxEpigraphs.Items.Count)
            End If
        End Sub

    End Class
End Namespace
