' Provides a drop-down list for choosing which letters are left out, hosted by a Windows Forms
' editor service. The host sets Letters and EditorService and then calls Setup to highlight the
' current choice. Each later selection change stores the matching enumeration value back in
' Letters, and a mouse click or the Enter key closes the drop-down.
Imports System.Windows.Forms.Design

Namespace Properties.Editors
Public Class EditorMissingLettersControl


    Public Property Letters() As Enumerations.MissingLettersEnumeration
    ''' <summary>
    ''' Assign this before the list is shown, because both the click and Enter handlers call
    ''' CloseDropDown on it without checking for Nothing.
    ''' </summary>
    Friend Property EditorService As IWindowsFormsEditorService

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Dim defaultFont As Font = SystemFonts.MessageBoxFont
        ' The font keeps the message-box family and style, but its size is fixed at 9.75 points.
        Font = New Font(defaultFont.Name, 9.75!, defaultFont.Style)
    End Sub

    Private Sub EditorColumnsControl_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The height fits all items with no scrollbar; for example, ten items at 17 pixels each
        ' give 170 pixels.
        Me.Height = ListBox1.ItemHeight * ListBox1.Items.Count
    End Sub

    ''' <summary>
    ''' Run this after Letters is set. Choosing an index fires SelectedIndexChanged, which stores
    ''' the same value again. Any value outside these ten cases keeps the current selection.
    ''' </summary>
    Sub Setup()
        Select Case Letters
            Case Enumerations.MissingLettersEnumeration.Custom
                ListBox1.SelectedIndex = 0
            Case Enumerations.MissingLettersEnumeration.Random
                ListBox1.SelectedIndex = 1
            Case Enumerations.MissingLettersEnumeration.Vowels
                ListBox1.SelectedIndex = 2
            Case Enumerations.MissingLettersEnumeration.Consonants
                ListBox1.SelectedIndex = 3
            Case Enumerations.MissingLettersEnumeration.One
                ListBox1.SelectedIndex = 4
            Case Enumerations.MissingLettersEnumeration.Two
                ListBox1.SelectedIndex = 5
            Case Enumerations.MissingLettersEnumeration.Three
                ListBox1.SelectedIndex = 6
            Case Enumerations.MissingLettersEnumeration.Four
                ListBox1.SelectedIndex = 7
            Case Enumerations.MissingLettersEnumeration.Five
                ListBox1.SelectedIndex = 8
            Case Enumerations.MissingLettersEnumeration.Six
                ListBox1.SelectedIndex = 9
        End Select
    End Sub

    Private Sub ListBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles ListBox1.KeyUp
        If e.KeyCode = Keys.Enter Then
            EditorService.CloseDropDown()
        End If
    End Sub

    Private Sub ListBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseClick
        EditorService.CloseDropDown()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Indexes 0 to 9 must follow both the list's item order and the mapping in Setup. A
        ' SelectedIndex of -1 falls through every case, so Letters stays the same.
        Select Case ListBox1.SelectedIndex
            Case 0
                Letters = Enumerations.MissingLettersEnumeration.Custom
            Case 1
                Letters = Enumerations.MissingLettersEnumeration.Random
            Case 2
                Letters = Enumerations.MissingLettersEnumeration.Vowels
            Case 3
                Letters = Enumerations.MissingLettersEnumeration.Consonants
            Case 4
                Letters = Enumerations.MissingLettersEnumeration.One
            Case 5
                Letters = Enumerations.MissingLettersEnumeration.Two
            Case 6
                Letters = Enumerations.MissingLettersEnumeration.Three
            Case 7
                Letters = Enumerations.MissingLettersEnumeration.Four
            Case 8
                Letters = Enumerations.MissingLettersEnumeration.Five
            Case 9
                Letters = Enumerations.MissingLettersEnumeration.Six
        End Select
    End Sub
End Class
End Namespace
