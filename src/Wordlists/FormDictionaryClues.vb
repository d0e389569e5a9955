' Shows a dialog that looks up a typed word in a word/definition table and lists every matching
' definition in a grid, so the user can pick one. The table is handed in by the caller as rows
' whose element 0 is the word and element 1 is a definition; the lookup relies on the rows being
' sorted by word. A search (on load with a prefilled word, the Search button, or Enter) runs
' GetDictionaryItem, which uses FindItem to land on one matching row and then gathers its
' neighbours with the same word. OK copies the selected cell into Definition, which the caller
' reads after the dialog closes.
Namespace Wordlists
Public Class FormDictionaryClues

    ''' <summary>
    ''' Only a placeholder: both constructors replace it with the caller's table.
    ''' </summary>
    Private m_Dictionary(65842)() As String
    ''' <summary>
    ''' Stays empty unless OK is pressed while a non-empty cell is selected, so an empty value means
    ''' the user cancelled or picked nothing.
    ''' </summary>
    Private _definition As String = String.Empty

    Public Property Definition() As String
        Get
            Return _definition
        End Get
        Set(ByVal value As String)
            _definition = value
        End Set
    End Property

    Public Sub New(ByVal dictionary As String()())

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim myFont As Font = Drawing.SystemFonts.MessageBoxFont
        Me.Font = New Font(myFont.Name, myFont.Size, myFont.Style)
        m_Dictionary = dictionary

    End Sub

    ''' <summary>
    ''' Prefilling the search box makes the Load handler run the lookup at once.
    ''' </summary>
    Public Sub New(ByVal word As String, ByVal dictionary As String()())

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Font = Drawing.SystemFonts.MessageBoxFont
        m_Dictionary = dictionary
        TextBoxSearch.Text = word

    End Sub

    Private Sub FormDictionaryClues_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked

        ' Cancelling stops the form from switching to the question-mark help cursor and opens the
        ' help page directly instead.
        e.Cancel = True
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "Dictionary.htm")

    End Sub

    Private Sub FormDictionaryClues_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested

        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "Dictionary.htm")

    End Sub

    Private Sub FormDictionaryClues_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Mono leaves no room for the text of a cell with padding in a row of the usual height.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then DataGridView1.DefaultCellStyle.Padding = Padding.Empty
        If TextBoxSearch.Text.Trim <> String.Empty Then
            GetDictionaryItem()
        End If
        ' Unlike the search handlers, this enables OK without checking that the selected cell
        ' holds text.
        If Not DataGridView1.CurrentCell Is Nothing Then
            ButtonOk.Enabled = True
        End If

    End Sub

    Private Sub DictionaryLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If TextBoxSearch.Text.Trim <> String.Empty Then
            GetDictionaryItem()
        End If
        If Not DataGridView1.CurrentCell Is Nothing Then
            ButtonOk.Enabled = True
        End If

    End Sub

    Private Sub ButtonSearchClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSearch.Click

        If TextBoxSearch.Text.Trim <> String.Empty Then
            GetDictionaryItem()
        End If
        If Not DataGridView1.CurrentCell Is Nothing Then
            If CStr(DataGridView1.CurrentCell.Value) <> String.Empty Then
                ButtonOk.Enabled = True
            Else
                ButtonOk.Enabled = False
            End If
        Else
            ButtonOk.Enabled = False
        End If

    End Sub

    Private Sub ButtonOkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click

        If Not DataGridView1.CurrentCell Is Nothing Then
            If CStr(DataGridView1.CurrentCell.Value) <> String.Empty Then
                _definition = CStr(DataGridView1.CurrentCell.Value)
            End If
        End If
        Close()

    End Sub

    Private Sub ButtonCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click

        Close()

    End Sub

    Public Sub GetDictionaryItem()

        Dim strDefinitions() As String
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim strSearchWord As String

        ' The search word is lowercased, so table words must be stored in lower case to match.
        strSearchWord = TextBoxSearch.Text.Trim.ToLower(Globalization.CultureInfo.CurrentCulture)
        ReDim strDefinitions(0)
        ' FindItem may land on any row of a run of equal words, not necessarily the first, which
        ' is why both directions are scanned below.
        k = FindItem(strSearchWord.ToLower(Globalization.CultureInfo.CurrentCulture))
        If k = -1 Then
            'no match found
        Else
            'add this one
            strDefinitions(0) = m_Dictionary(k)(1)
            j = 1
            'see if any more
            Try
                ' Walks backwards at most 15 rows and stops at the first row with a different
                ' word, so at most 15 extra definitions come from each side.
                For i = 1 To 15
                    If k - i > -1 Then

                        If m_Dictionary(k - i)(0) = strSearchWord Then
                            ' Each match grows the array to j + 2 slots, leaving one spare empty
                            ' slot at the end; e.g. one extra match gives slots 0..2 with slot 2
                            ' empty, and the grid loop skips it.
                            ReDim Preserve strDefinitions(j + 1)
                            strDefinitions(j) = m_Dictionary(k - i)(1)
                            j += 1
                        Else
                            Exit For
                        End If
                    End If
                Next
            Catch exc As ArgumentOutOfRangeException
            Catch ex As IndexOutOfRangeException
            End Try
            Try
                For i = 1 To 15
                    If k + i < m_Dictionary.Length Then
                        If m_Dictionary(k + i)(0) = strSearchWord Then
                            ReDim Preserve strDefinitions(j + 1)
                            strDefinitions(j) = m_Dictionary(k + i)(1)
                            j += 1
                        Else
                            Exit For
                        End If
                    End If
                Next
            Catch exc As ArgumentOutOfRangeException
            Catch ex As IndexOutOfRangeException
            End Try
        End If
        Me.DataGridView1.Rows.Clear()
        ' With no match the array holds a single Nothing slot, which compares equal to
        ' String.Empty here, so no rows are added.
        If strDefinitions.Length > 0 Then
            Dim row As DataGridViewRow = Nothing
            Try
                For i = 0 To strDefinitions.Length - 1
                    If strDefinitions(i) <> String.Empty Then
                        row = New DataGridViewRow()
                        row.CreateCells(Me.DataGridView1)
                        row.Cells(0).Value = strDefinitions(i)
                        Me.DataGridView1.Rows.Add(row)
                        ' Clearing the reference once the grid owns the row means the Finally
                        ' block disposes a row only if adding it failed.
                        row = Nothing
                    End If
                Next
            Finally
                If Not (row Is Nothing) Then
                    row.Dispose()
                End If
            End Try
        End If

    End Sub

    Private Function FindItem(ByVal item As String) As Integer

        Dim m As Integer
        Dim j As Integer
        Dim n As Integer
        Dim foundIndex As Integer
        Dim found As Boolean

        ' The loop checks row j, then moves j forward by one and halves the remaining range [j, n]
        ' at m, narrowing n when the item sorts below row m and jumping j to m otherwise.
        n = UBound(m_Dictionary)
        j = 0
        foundIndex = -1 ' Assume item not found
        Do
            If item = m_Dictionary(j)(0) Then found = True
            ' Reaching the upper bound ends the loop even without a match; the check below then
            ' decides whether j is a hit.
            If j = n Then found = True
            If Not found Then
                j = j + 1
                m = j + Int((n - j) / 2)
                If item < m_Dictionary(m)(0) Then
                    n = m
                ElseIf j + 1 = n AndAlso item <> m_Dictionary(j)(0) Then
                    j = n
                Else
                    j = m
                End If
            End If
        Loop Until found = True
        If found Then
            If item = m_Dictionary(j)(0) Then foundIndex = j
        End If
        FindItem = foundIndex

    End Function

    Private Sub TextBoxSearchKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxSearch.KeyPress

        If e.KeyChar = ChrW(13) Then
            'user hit enter to search
            If TextBoxSearch.Text.Trim <> String.Empty Then
                GetDictionaryItem()
            End If
            If Not DataGridView1.CurrentCell Is Nothing Then
                If CStr(DataGridView1.CurrentCell.Value) <> String.Empty Then
                    ButtonOk.Enabled = True
                Else
                    ButtonOk.Enabled = False
                End If
            Else
                ButtonOk.Enabled = False
            End If
            ' Marking the key handled keeps Enter from being processed further by the text box.
            e.Handled = True
        End If

    End Sub

    Private Sub FDictionaryActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        ' Puts the caret in the search box each time the dialog gains focus, so the user can type
        ' at once.
        TextBoxSearch.Focus()

    End Sub

End Class
End Namespace
