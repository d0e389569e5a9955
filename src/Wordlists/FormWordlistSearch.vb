Option Explicit On
Option Strict On

Imports System.IO
Imports System.Globalization
Imports System.Resources
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
Public Class FormWordlistSearch

#Region "Class Variables"
    Private m_directory As String = String.Empty
    Private m_searchDataSet As New DataSet

    ' Words this search has retrieved.
    Private _words As New TCollection(Of WordItem)
#End Region

    ''' <summary>
    ''' This is the same instance that ButtonClear empties, so a caller holding it sees those
    ''' changes.
    ''' </summary>
    Public ReadOnly Property Words() As TCollection(Of WordItem)
        Get
            Return _words
        End Get
    End Property

#Region "Form Life"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Setup the font to the system font.
        Dim font As Font = SystemFonts.MessageBoxFont
        ' A new Font is built from the message box font's name, size and style, so the dialog
        ' matches the system font.
        Me.Font = New Font(font.Name, font.Size, font.Style)
        m_searchDataSet.Locale = CultureInfo.InvariantCulture
    End Sub

    Private Sub FormWordlistSearch_HelpButtonClicked(ByVal sender As Object, _
ByVal e As System.ComponentModel.CancelEventArgs) _
 Handles MyBase.HelpButtonClicked
        ' Halts Winform.web help when helpbutton is clicked.
        e.Cancel = True
        Help.ShowHelp(Me, Application.StartupPath _
           & FormWorkspace.HelpFile, "SearchRetrieve.htm")
    End Sub

    Private Sub FormWordlistSearch_HelpRequested(ByVal sender As Object, _
 ByVal hlpevent As System.Windows.Forms.HelpEventArgs) _
 Handles MyBase.HelpRequested
        Help.ShowHelp(Me, Application.StartupPath _
                   & FormWorkspace.HelpFile, "SearchRetrieve.htm")
    End Sub

    Private Sub FWordlistSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OpenFiles(FileUtilities.AcquireWordListsFolder)

        ' Focus on the textbox.
        TextBoxWord.Focus()
    End Sub
#End Region


    Private Sub OpenFolder()
        Dim folder As String

        Using FolderBrowserDialog1 As New FolderBrowserDialog
            FolderBrowserDialog1.Description = _
          "Select the folder in which your word lists are saved."
            FolderBrowserDialog1.SelectedPath = FileUtilities.AcquireWordListsFolder
            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                folder = FolderBrowserDialog1.SelectedPath
            Else
                Return
            End If
        End Using

        ' Compensate for databinding issue.
        Utilities.PauseForEvents(100)

        ' The folder is saved to the settings before listing, so later opens of this dialog start
        ' there.
        FormWorkspace.AppSettings.FolderWordlists = folder
        OpenFiles(folder)
    End Sub

    Private Sub OpenFiles(ByVal directory As String)
        ' List the files in the folder in the Open File dialog.
        Try
            Cursor.Current = Cursors.WaitCursor
            Me.TextBoxFolder.Text = directory
            m_directory = directory
            ListBoxFiles.Items.Clear()

            Dim objDirectory As New IO.DirectoryInfo(directory)

            ' Get just the word list files in this directory.
            Dim objFile As IO.FileInfo
            Dim objFiles() As System.IO.FileInfo
            Try
                ' A three-letter extension pattern also matches longer extensions such as ".vwlx".
                ' The exact check below excludes them, and it is case-sensitive, so ".VWL" is
                ' skipped too.
                objFiles = objDirectory.GetFiles("*.vwl")
            Catch ex As ArgumentNullException
                Return
            Catch ex As IO.DirectoryNotFoundException
                Return
            Catch ex As System.Security.SecurityException
                Return
            End Try


            For Each objFile In objFiles
                If objFile.Extension = ".vwl" Then
                    ' Add the file to the ListBox.
                    ListBoxFiles.Items.Add(objFile.Name)
                End If
            Next

        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    Private Sub Retrieve()
        ' Retrieve the words matching the criteria.
        Try
            If ListBoxFiles.SelectedItems.Count = 0 Then
                Utilities.ShowInfoMessage("No word lists selected for searching.")
                Return
            End If

            ' TextBoxWord starts as "%", so by default this check passes and a search returns
            ' every word.
            If TextBoxWord.Text.Trim = String.Empty And _
                TextBoxLevel.Text.Trim = String.Empty And _
                TextBoxClassification.Text.Trim = String.Empty Then
                Utilities.ShowInfoMessage("No search criteria entered.")
                Return
            End If

            Cursor.Current = Cursors.WaitCursor
            ' Compensate for databinding issue.
            Utilities.PauseForEvents(100)

            LoadDataSet()
            DataSetRetrieve()

            Me.LabelRetrievedWords.Text = "Retrieved Words:  " & Words.Count
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub LoadDataSet()
        ' Create a DataSet for the words searched.
        ' First, delete the wordlist Table.
        m_searchDataSet.Tables.Clear()

        Dim file As String = String.Empty
        Dim colWords As TCollection(Of WordItem) 'Word in a list

        Using m_wordTable As New DataTable
            ' Add the wordlist table then add the columns.
            With m_wordTable
                .Locale = CultureInfo.CurrentCulture
                .Columns.Add("Word")
                .Columns.Add("Level")
                .Columns.Add("Classification")
                .Columns.Add("Clue")
            End With

            ' Go through the list of selected files and open them.
            Dim objRow As DataRow

            ' Every item is checked with GetSelected, and the path is rebuilt from m_directory.
            ' The folder must be the one that was listed when the selection was made.
            For lngFiles As Integer = 0 To Me.ListBoxFiles.Items.Count - 1
                If Me.ListBoxFiles.GetSelected(lngFiles) Then
                    ' File is selected. Open it if it has a word list.
                    Try
                        file = m_directory & "\" & CStr(Me.ListBoxFiles.Items(lngFiles))
                        colWords = WordListUtilities.OpenWordList(file, False)
                        ' Directly, add these words to the list.
                        For lngWords As Integer = 0 To colWords.Count - 1
                            ' Create a new DataRow.
                            objRow = m_wordTable.NewRow
                            objRow.Item(0) = colWords(lngWords).Word
                            objRow.Item(1) = colWords(lngWords).Level
                            objRow.Item(2) = colWords(lngWords).Classification
                            ' The column positions must match the order in which the columns were
                            ' added above: Word, Level, Classification, Clue.
                            objRow.Item(3) = colWords(lngWords).Clue1
                            ' Add these to the wordlist table.
                            m_wordTable.Rows.Add(objRow)
                        Next
                    Catch ex As System.Security.SecurityException
                        ' This file does not contain a word list. Skip it..
                    End Try
                End If
            Next

            ' Add the wordlist table to the tables.
            m_searchDataSet.Tables.Add(m_wordTable)
        End Using
    End Sub

    Private Sub DataSetRetrieve()
        ' Build a filter.
        Dim filter As String = String.Empty

        ' Each filter variable is a record in the DataSet.
        Dim m_retrieveDataTable As DataTable
        Dim m_retrieveDataRow As DataRow

        Dim category As String = TextBoxClassification.Text.Trim.Replace("'", "''")
        Dim level As String = TextBoxLevel.Text.Trim.Replace("'", "''")
        Dim word As String = TextBoxWord.Text.Trim
        Dim complexSearch As Boolean
        Dim delimiter As String = "%"
        Dim words() As String
        Dim wordLike As String = String.Empty

        ' Determine if a complex search should be done.
        If word.Contains(delimiter) Then
            ' The search includes a wild card.
            ' Determine if it is complex or simple.
            For loc As Integer = 0 To word.Length - 1
                ' A % in the first or last position is allowed by LIKE as it stands, so only an
                ' inner % marks a complex search. "%ing" and "%ei%" stay simple; "h%e" is complex.
                Select Case loc
                    Case 0
                    Case word.Length - 1
                    Case Else
                        If word.Substring(loc, 1) = delimiter Then
                            complexSearch = True
                            Exit For
                        End If
                End Select
            Next

        End If

        ' DataTable LIKE accepts a wildcard only at the start or end of a pattern, so an inner %
        ' is split into two anchored LIKE terms joined by AND. For example, "h%e" splits into "h"
        ' and "e" and becomes Word LIKE 'h%' AND Word LIKE '%e'.
        If complexSearch Then
            ' It's a complex search. I.e., a wild card in the middle.
            ' Parse the terms then filter it.
            words = Split(word, delimiter)
            ' Only a single inner % can be rewritten. A pattern such as "a%b%c" splits into three
            ' parts and is passed unchanged, so Select rejects it and the invalid-pattern warning
            ' is shown.
            If words.Length = 2 Then
                wordLike = "Word" & " LIKE '" & words(0).Replace("'", "''") & delimiter & "'"
                wordLike = wordLike & " AND Word LIKE '" & delimiter & words(1).Replace("'", "''") & "'"
            Else
                wordLike = "Word" & " LIKE '" & word.Replace("'", "''") & "'"
            End If
        Else
            ' It's a simple search.
            wordLike = "Word" & " LIKE '" & word.Replace("'", "''") & "'"
        End If


        ' Set the reference to the currently used table.
        m_retrieveDataTable = m_searchDataSet.Tables(0)

        If category = String.Empty And word = String.Empty And level = String.Empty Then
            ' Nothing to search for.
            Return
        End If

        ' The branches cover every combination of non-empty fields, and each field is matched with
        ' LIKE, so % also works in level and classification. All criteria must match together.
        If category <> String.Empty And word = String.Empty And level = String.Empty Then
            ' Classification
            filter = "Classification" & " LIKE '" & category & "'"
        ElseIf category = String.Empty And word <> String.Empty And level = String.Empty Then
            filter = wordLike
        ElseIf category <> String.Empty And word <> String.Empty And level = String.Empty Then
            filter = "Classification" & " LIKE '" & category & "' AND " & wordLike
        ElseIf category = String.Empty And word = String.Empty And level <> String.Empty Then
            filter = "Level" & " LIKE '" & level & "'"
        ElseIf category <> String.Empty And word <> String.Empty And level <> String.Empty Then
            filter = "Classification" & " LIKE '" & category & "' AND " & wordLike & " AND " & "Level" & " LIKE '" & level & "'"
        ElseIf category <> String.Empty And word = String.Empty And level <> String.Empty Then
            filter = "Classification" & " LIKE '" & category & "' AND " & "Level" & " LIKE '" & level & "'"
        ElseIf category = String.Empty And word <> String.Empty And level <> String.Empty Then
            filter = "Level" & " LIKE '" & level & "' AND " & wordLike
        End If

        Dim sort As String = "Word"
        Dim rowdataViews() As DataRow
        Try
            ' If the filter is rejected, the warning is shown and Words and the list box are left
            ' as they were.
            rowdataViews = m_retrieveDataTable.Select(filter, sort)
        Catch ex As IndexOutOfRangeException
            Utilities.ShowWarningMessage("The search pattern " & word & " is invalid.")
            Return
        Catch ex As SyntaxErrorException
            Utilities.ShowWarningMessage("The search pattern " & word & " is invalid.")
            Return
        Catch ex As EvaluateException
            Utilities.ShowWarningMessage("The search pattern " & word & " is invalid.")
            Return
        Catch ex As DataException
            Utilities.ShowWarningMessage("The search pattern " & word & " is invalid.")
            Return
        End Try

        ' Matches are appended to Words, not replacing earlier results. Words grows across
        ' retrievals until ButtonClear empties it.
        For Each m_retrieveDataRow In rowdataViews
            Dim objWord As New WordItem
            With objWord
                objWord.Word = CStr(m_retrieveDataRow("Word"))
                objWord.Level = CStr(m_retrieveDataRow("Level"))
                objWord.Classification = CStr(m_retrieveDataRow("Classification"))
                objWord.Clue1 = CStr(m_retrieveDataRow("Clue"))
            End With
            ' Add this word to the retrieved words this search has retrieved.
            Me.Words.Add(objWord)
        Next


        ' Display the words.
        Me.ListBoxWords.Items.Clear()
        ' The list box is rebuilt from all of Words, so it shows earlier retrievals as well. Only
        ' each batch is sorted by word.
        For Each item As WordItem In Me.Words
            Me.ListBoxWords.Items.Add(item.Word)
        Next

    End Sub


    ''' <summary>
    ''' Yes, No and Cancel map to string tokens; any other result returns Nothing.
    ''' </summary>
    Private Function CheckAppendSearch() As String
        Dim Action As DialogResult = _
           Utilities.ShowQuestionMessageYesNoCancel(Me, "Add retrieved words to list?")
        Select Case Action
            Case DialogResult.Yes
                Return "DoAppend"
            Case DialogResult.No
                Return "DoNotAppend"
            Case DialogResult.Cancel
                Return "Cancel"
        End Select
        Return Nothing
    End Function

#Region "Event Handlers"

    Private Sub ButtonFindClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFind.Click
        Retrieve()
    End Sub

    Private Sub ButtonFolderClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFolder.Click
        OpenFolder()
    End Sub

    Private Sub ButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        ListBoxWords.Items.Clear()
        Words.Clear()
        Me.LabelRetrievedWords.Text = "Retrieved Words:  0"
    End Sub

    Private Sub TextBoxFolder_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxFolder.MouseHover
        ' The full path is shown here because the read-only box may cut it off.
        ToolTip1.Show(m_directory, Me)
    End Sub

#End Region

End Class
End Namespace
