' Provides a drop-down list for picking an answer-bank column setting inside a Windows Forms
' editor service. The host assigns Columns and EditorService and then calls Setup, which
' highlights the matching list entry. Each later selection change writes the chosen value back
' into Columns. A mouse click or the Enter key closes the drop-down.
Imports System.Windows.Forms.Design

Namespace Properties.Editors
Public Class EditorColumnsControl

    Public Property Columns() As Enumerations.AnswerBankColumnsEnumeration
    ''' <summary>
    ''' This must be assigned before the user clicks or presses Enter, since both handlers call
    ''' CloseDropDown on it without checking for Nothing.
    ''' </summary>
    Friend Property EditorService As IWindowsFormsEditorService

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Dim defaultFont As Font = SystemFonts.MessageBoxFont
        ' This keeps the system message-box font family and style but fixes the size at 9.75
        ' points.
        Font = New Font(defaultFont.Name, 9.75!, defaultFont.Style)
    End Sub

    Private Sub EditorColumnsControl_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' This sizes the control to show every item without scrolling; for example, seven items of
        ' height 17 give 119 pixels.
        Me.Height = ListBox1.ItemHeight * ListBox1.Items.Count
    End Sub

    ''' <summary>
    ''' Call this after setting Columns. Setting SelectedIndex raises SelectedIndexChanged, which
    ''' writes the same value back. A value not listed here leaves the selection unchanged.
    ''' </summary>
    Sub Setup()
        Select Case Columns
            Case Enumerations.AnswerBankColumnsEnumeration.Auto
                ListBox1.SelectedIndex = 0
            Case Enumerations.AnswerBankColumnsEnumeration.One
                ListBox1.SelectedIndex = 1
            Case Enumerations.AnswerBankColumnsEnumeration.Two
                ListBox1.SelectedIndex = 2
            Case Enumerations.AnswerBankColumnsEnumeration.Three
                ListBox1.SelectedIndex = 3
            Case Enumerations.AnswerBankColumnsEnumeration.Four
                ListBox1.SelectedIndex = 4
            Case Enumerations.AnswerBankColumnsEnumeration.Five
                ListBox1.SelectedIndex = 5
            Case Enumerations.AnswerBankColumnsEnumeration.Six
                ListBox1.SelectedIndex = 6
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
        ' Each index must match the item order in ListBox1 and mirror Setup. An index of -1 (no
        ' selection) matches no case, so Columns keeps its value.
        Select Case ListBox1.SelectedIndex
            Case 0
                Columns = Enumerations.AnswerBankColumnsEnumeration.Auto
            Case 1
                Columns = Enumerations.AnswerBankColumnsEnumeration.One
            Case 2
                Columns = Enumerations.AnswerBankColumnsEnumeration.Two
            Case 3
                Columns = Enumerations.AnswerBankColumnsEnumeration.Three
            Case 4
                Columns = Enumerations.AnswerBankColumnsEnumeration.Four
            Case 5
                Columns = Enumerations.AnswerBankColumnsEnumeration.Five
            Case 6
                Columns = Enumerations.AnswerBankColumnsEnumeration.Six
        End Select
    End Sub
End Class
End Namespace
