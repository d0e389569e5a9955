Imports System.IO
Imports System.Text
Imports System.Windows.Forms.SendKeys
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.LogFile
Imports DevComponents.DotNetBar.Keyboard

Namespace Wordlists
Partial Public Class WordlistEditor
    Inherits System.Windows.Forms.Form

#Region " Declarations "

#End Region

#Region " Private Variables "

#Region " Private Collections "

#End Region

#Region " Private Flags "

#End Region

#End Region

#Region " Sort and Filter "


    ''' <summary>
    ''' Sort and filter keeps track of items in the current wordlist.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AcquireFilters()
        ' Pass one gathers the distinct non-empty levels and classifications in the grid. Pass two
        ' adds values not yet in FilterLevels and FilterClassifications. Pass three removes values
        ' no longer in the grid. Entries that survive keep their Selected state, and only newly
        ' added ones start Selected. Example: the grid holds levels "1" and "2", and FilterLevels
        ' holds "2" (unselected) and "3". The result is "2" (still unselected) and then "1"
        ' (selected), with "3" removed.
        Dim level As FilterLevel = Nothing
        Dim cls As FilterClassification = Nothing

        Dim matchLevel As FilterLevel = Nothing
        Dim matchCls As FilterClassification = Nothing

        Dim newfilterLevel As FilterLevel = Nothing
        Dim newfilterCls As FilterClassification = Nothing

        Dim gridLevel As Boolean
        Dim gridCls As Boolean

        'used for acquiring the list of levels and classifications attributed to words
        Dim myLevels As New TCollection(Of FilterLevel)
        Dim myClasses As New TCollection(Of FilterClassification)

        Dim cell0, cell As DataGridViewCell

        For i As Integer = 0 To DataGridView1.Rows.Count - 1

            'Compile levels
            gridLevel = False
            ' The formatted value is trimmed, so " 2" and "2" count as one level.
            cell0 = DataGridView1.Rows(i).Cells.Item(3) 'levels column
            If CType(cell0.FormattedValue, String).Trim <> String.Empty Then
                'now the cell is not an empty string
                For Each matchLevel In myLevels
                    If CType(cell0.FormattedValue, String).Trim = matchLevel.Value Then
                        'we have a match so move on to the next record
                        gridLevel = True
                        Exit For
                    End If
                Next
                'add level to the collection
                If Not gridLevel Then
                    matchLevel = New FilterLevel
                    matchLevel.Value = CType(cell0.FormattedValue, String).Trim
                    ' Selected = True only takes effect for values that pass two adds to
                    ' FilterLevels.
                    matchLevel.Selected = True
                    myLevels.Add(matchLevel)
                End If
            End If

            'Compile classifications
            gridCls = False
            cell = DataGridView1.Rows(i).Cells.Item(4) 'classification column
            If CType(cell.FormattedValue, String).Trim <> String.Empty Then
                'now the cell is not an empty string
                For Each matchCls In myClasses
                    If CType(cell.FormattedValue, String).Trim = matchCls.Value Then
                        'we have a match so move on to the next record
                        gridCls = True
                        Exit For
                    End If
                Next
                'add to the collection if there is no match
                If Not gridCls Then
                    matchCls = New FilterClassification
                    matchCls.Value = CType(cell.FormattedValue, String).Trim
                    matchCls.Selected = True
                    myClasses.Add(matchCls)
                End If
            End If
        Next

        'now update FilterLevels
        For Each matchLevel In myLevels
            gridLevel = False
            'find match
            For Each level In FilterLevels
                If level.Value = matchLevel.Value Then
                    gridLevel = True
                    Exit For
                End If
            Next
            If Not gridLevel Then
                'add new
                newfilterLevel = New FilterLevel
                newfilterLevel.Value = matchLevel.Value
                newfilterLevel.Selected = matchLevel.Selected
                FilterLevels.Add(newfilterLevel)
            End If
        Next
        'update filterClassifications
        For Each matchCls In myClasses
            gridCls = False
            'find match
            For Each cls In FilterClassifications
                If cls.Value = matchCls.Value Then
                    gridCls = True
                    Exit For
                End If
            Next
            If Not gridCls Then
                'add new
                newfilterCls = New FilterClassification
                newfilterCls.Value = matchCls.Value
                newfilterCls.Selected = matchCls.Selected
                FilterClassifications.Add(newfilterCls)
            End If
        Next

        'now check to see if there are unwanted items that have to be removed from filterlevels
        For i As Integer = FilterLevels.Count - 1 To 0 Step -1
            ' Walking the index backward keeps the not-yet-visited indexes valid after Remove.
            gridLevel = False
            level = FilterLevels(i)
            For Each matchLevel In myLevels
                If matchLevel.Value = level.Value Then
                    gridLevel = True
                    Exit For
                End If
            Next
            If Not gridLevel Then
                'remove from filterLevels
                FilterLevels.Remove(level)
            End If
        Next
        'now check to see if there are unwanted items that have to be removed from filterclassifications
        For i As Integer = FilterClassifications.Count - 1 To 0 Step -1
            gridCls = False
            cls = FilterClassifications(i)
            For Each matchCls In myClasses
                If matchCls.Value = cls.Value Then
                    gridCls = True
                    Exit For
                End If
            Next
            If Not gridCls Then
                'remove from filterClassifications
                FilterClassifications.Remove(cls)
            End If
        Next

    End Sub

    Private Sub ClearFilters()
        For Each row As DataGridViewRow In DataGridView1.Rows
            Try
                ' A NullReferenceException on one row skips only that row, and the loop goes on.
                If row.IsNewRow Then Continue For
                row.Cells(1).Value = False
                row.Cells("IsFiltered").Value = False
            Catch ex As NullReferenceException
            End Try
        Next
    End Sub

    Private Sub ApplyLevelAndClassificationFilters()

        'set up a new sortfilter
        Dim lev As String = String.Empty
        Dim cls As String = String.Empty
        Dim matchFoundLev As Boolean

        For Each row As DataGridViewRow In DataGridView1.Rows
            Try
                'first check if the row is new and has no data
                If row.IsNewRow Then Continue For
                matchFoundLev = False

                'loop through the sort and filter to see if the row's word matches one 
                'of the selected search strings.
                For Each level As FilterLevel In FilterLevels

                    If level.Selected Then
                        If (row.Cells(3).Value IsNot Nothing) Then
                            ' Both sides are trimmed before comparing.
                            lev = CType(row.Cells(3).Value, String).Trim
                            If lev.Trim <> String.Empty Then
                                If lev.Trim = level.Value.Trim Then
                                    matchFoundLev = True
                                    Exit For

                                End If
                            End If
                        End If
                    End If

                Next

                ' A row is flagged only when both its level and its classification match a
                ' selected filter. Rows that fail are left as they were, because this never sets
                ' IsFiltered to False.
                If matchFoundLev Then
                    For Each cl As FilterClassification In FilterClassifications

                        If cl.Selected Then
                            If (row.Cells(4).Value IsNot Nothing) Then
                                cls = CType(row.Cells(4).Value, String).Trim
                                If cls.Trim <> String.Empty Then
                                    If cls.Trim = cl.Value.Trim Then
                                        row.Cells("IsFiltered").Value = True
                                        Exit For
                                    End If
                                End If
                            End If
                        End If

                    Next
                End If
            Catch ex As NullReferenceException
            End Try
        Next
    End Sub

    Private Sub ApplyLevelFilters()

        Dim val As String = String.Empty

        For Each row As DataGridViewRow In DataGridView1.Rows
            Try
                'first check if the row is new and has no data
                If row.IsNewRow Then Continue For

                'loop through the sort and filter to see if the row's word matches one 
                'of the selected search strings.
                For Each level As FilterLevel In FilterLevels

                    If level.Selected Then
                        If (row.Cells(3).Value IsNot Nothing) Then

                            val = CType(row.Cells(3).Value, String)
                            If val.Trim <> String.Empty Then
                                If val = level.Value Then
                                    ' Any one selected level is enough to mark the row. Rows that
                                    ' match nothing keep their previous values, since nothing here
                                    ' resets them.
                                    row.Cells(1).Value = True
                                    row.Cells("IsFiltered").Value = True
                                    Exit For
                                End If
                            End If
                        End If
                    End If

                Next
            Catch ex As NullReferenceException
            End Try
        Next
    End Sub

    Private Sub ApplyClassificationFilters()

        Dim val As String = String.Empty

        For Each row As DataGridViewRow In DataGridView1.Rows
            Try
                'first check if the row is new and has no data
                If row.IsNewRow Then Continue For

                'loop through the sort and filter to see if the row's word matches one 
                'of the selected search strings.
                For Each cls As FilterClassification In FilterClassifications

                    If cls.Selected Then
                        If (row.Cells(4).Value IsNot Nothing) Then
                            val = CType(row.Cells(4).Value, String)
                            If val.Trim <> String.Empty Then
                                If val = cls.Value Then
                                    ' Any one selected classification is enough to mark the row,
                                    ' and nothing here resets a non-matching row.
                                    row.Cells(1).Value = True
                                    row.Cells("IsFiltered").Value = True
                                    Exit For
                                End If
                            End If
                        End If
                    End If

                Next
            Catch ex As NullReferenceException
            End Try
        Next
    End Sub

    ''' <summary>
    ''' When filtered, ColumnActive copies IsFiltered, so rows outside the filter are switched off
    ''' as well as rows inside switched on. When not filtered, every row is switched on.
    ''' </summary>
    Private Sub ApplySelectionAll(ByVal isFiltered As Boolean)

        Dim myRow As DataGridViewRow

        If isFiltered Then
            ' Count - 2 stops one short, leaving out the final row, which is taken to be the
            ' grid's new-entry row.
            For i As Integer = 0 To DataGridView1.Rows.Count - 2
                myRow = DataGridView1.Rows(i)
                myRow.Cells("ColumnActive").Value = myRow.Cells("IsFiltered").Value
            Next
        Else
            For i As Integer = 0 To DataGridView1.Rows.Count - 2
                myRow = DataGridView1.Rows(i)
                myRow.Cells("ColumnActive").Value = True
            Next
        End If

    End Sub

    Private Sub ApplySelectionPercent(ByVal percent As Integer, ByVal isFiltered As Boolean)

        Dim myRow As DataGridViewRow
        Dim selectCount As Integer
        Dim countAvail As Integer

        If isFiltered Then
            'find out how many items are filtered in
            For i As Integer = 0 To DataGridView1.Rows.Count - 2
                myRow = DataGridView1.Rows(i)
                If CBool(myRow.Cells("IsFiltered").Value) Then countAvail += 1
            Next
        Else
            countAvail = DataGridView1.Rows.Count - 1
        End If

        ' Integer division truncates. For example, 7 filtered rows at 50% gives 350 \ 100 = 3. Any
        ' percentage below 100 / countAvail selects nothing.
        selectCount = (countAvail * percent) \ 100

        ApplySelectionNumber(selectCount, isFiltered)

    End Sub

    Private Sub ApplySelectionNumber(ByVal number As Integer, ByVal isFiltered As Boolean)

        'this function deals with applying random selection of a certain number of items 
        'within the item list or filtered list.

        Dim orig As ArrayList = New ArrayList
        Dim myrow As DataGridViewRow
        Dim myItem As Integer

        If isFiltered Then
            ' Column 1 is cleared on every row, filtered or not, so earlier picks never survive a
            ' new selection.
            For i As Integer = 0 To DataGridView1.Rows.Count - 2
                myrow = DataGridView1.Rows(i)
                myrow.Cells(1).Value = False
                If CBool(myrow.Cells("IsFiltered").Value) Then
                    ' ColumnIndex values are the keys used to find rows again below, so each row's
                    ' value must be unique. With duplicates, only the first matching row gets
                    ' marked.
                    myItem = CInt(myrow.Cells("ColumnIndex").Value)
                    orig.Add(myItem)
                End If
            Next
        Else
            For i As Integer = 0 To DataGridView1.Rows.Count - 2
                myrow = DataGridView1.Rows(i)
                myrow.Cells(1).Value = False
                myItem = CInt(myrow.Cells("ColumnIndex").Value)
                orig.Add(myItem)
            Next
        End If

        'randomize the whole array list
        orig = RandomizeObjects(orig)

        'select random items from the start of the array acccording to number
        For i As Integer = 0 To number - 1
            ' If number exceeds the rows available, every available row is marked. A number of
            ' zero or less marks none.
            If i < orig.Count Then
                myItem = CInt(orig(i))
                'Find the row in the datagridview
                For j As Integer = 0 To DataGridView1.Rows.Count - 2
                    If CInt(DataGridView1.Rows(j).Cells("ColumnIndex").Value) = myItem Then
                        DataGridView1.Rows(j).Cells(1).Value = True
                        Exit For
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Takes an array list and randomizes the order of the Objects.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RandomizeObjects( _
     ByVal list As ArrayList) _
            As ArrayList


        ' Draws without replacement. Each step picks uniformly among the items still left. The
        ' passed-in list is emptied as a result, and an empty list returns an empty list. myRandom
        ' must be set before this is called.
        Dim retList As New ArrayList
        Dim i, j, ceiling As Integer

        ceiling = list.Count

        For i = 0 To list.Count - 1
            ' Next(ceiling) returns 0 to ceiling - 1. For three items, the picks come from 0–2,
            ' then 0–1, then 0.
            j = myRandom.Next(ceiling)
            retList.Add(list(j))
            list.RemoveAt(j)
            ceiling = ceiling - 1
        Next i

        Return retList

    End Function

#End Region

#Region " Import and Export "

    ''' <summary>
    ''' Import a delimited text file
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ImportDelimitedTextFile()

        Dim deleteFirst As Boolean

        'Bring up option to close current file
        If DataGridView1.Rows.Count > 1 Then
            ' Yes closes the current list. No appends, and sets deleteFirst to True, which is
            ' passed on to CollectionToGrid. A grid with a row count of 1 or less skips the
            ' question.
            Select Case Utilities.ShowQuestionMessageYesNoCancel(Me, "Close the current word list?" + vbCrLf + vbCrLf + vbCrLf + "(Select No to append imported list to current list.)")
                Case Windows.Forms.DialogResult.Yes
                Case Windows.Forms.DialogResult.No
                    deleteFirst = True
                Case Windows.Forms.DialogResult.Cancel
                    Return
            End Select
        End If
        ' Only the close path, including an empty grid, goes through OkToClose, which can still
        ' end the import.
        If Not deleteFirst Then

            If Not OkToClose() Then
                Return
            End If
        End If

        Dim delimiterIndex As Integer
        Dim strFilePath As String = String.Empty
        Dim col1 As String = String.Empty
        Dim col2 As String = String.Empty
        Dim col3 As String = String.Empty
        Dim col4 As String = String.Empty
        Dim col5 As String = String.Empty
        Dim col6 As String = String.Empty

        'Display a file dialog and get the file name
        Using frm As New FormImportWordList

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                strFilePath = frm.TextBoxFile.Text.Trim
                'get delimiter index
                delimiterIndex = frm.ComboBoxDelimiter.SelectedIndex
                ' The delimiter choice is stored before the file is checked. ExportData later
                ' reads this same index, so export uses the delimiter last chosen here.
                FormWorkspace.AppSettings.DelimiterIndex = (frm.ComboBoxDelimiter.SelectedIndex)
                'get columnNames
                col1 = frm.ComboBoxCol1.Text.Trim
                col2 = frm.ComboBoxCol2.Text.Trim
                col3 = frm.ComboBoxCol3.Text.Trim
                col4 = frm.ComboBoxCol4.Text.Trim
                col5 = frm.ComboBoxCol5.Text.Trim
                col6 = frm.ComboBoxCol6.Text.Trim
            Else
                Return
            End If
        End Using

        'check first if the file exists
        If Not File.Exists(strFilePath) Then
            Utilities.ShowWarningMessage("File cannot be found.")
            Return
        End If
        'Set the app settings in case this wasn't done yet
        FormWorkspace.AppSettings.ImportExportFolderWordlists = Path.GetDirectoryName(strFilePath)
        Utilities.PauseForEvents(100)

        'set the m_blockEvents to avoid cell events firing Datachanged events.
        m_blockGridEvents = True
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim myWords As TCollection(Of WordItem) = ReadDelimitedTextFile(strFilePath, delimiterIndex, col1, col2, col3, col4, col5, col6)
        ' Nothing here means the file could not be read or had no non-empty lines.
        If myWords Is Nothing Then
            Utilities.ShowWarningMessage("File has no readable data.")
            System.Windows.Forms.Cursor.Current = Cursors.Default
            m_blockGridEvents = False
            Return
        End If
        'Update the Collection List
        'update the document
        If Not deleteFirst Then
            FilterLevels.Clear()
            FilterClassifications.Clear()
        End If
        CollectionToGrid(myWords, deleteFirst)
        UpdateFileInfo("Imported")

        m_documentChanged = True
        EnableSaveMenu(True)
        EnableGeneralMenu(True)
        System.Windows.Forms.Cursor.Current = Cursors.Default
        m_blockGridEvents = False

    End Sub

    ''' <summary>
    ''' Reads a delimited text file into word items, one per non-blank line, each field going where
    ''' its column name (col1 to col6) puts it. Nothing when the file cannot be read or has no
    ''' non-blank line.
    ''' </summary>
    Private Function ReadDelimitedTextFile(ByVal strFilePath As String, ByVal delimiterIndex As Integer, ByVal col1 As String, ByVal col2 As String, ByVal col3 As String, ByVal col4 As String, ByVal col5 As String, ByVal col6 As String) As TCollection(Of WordItem)
        Dim delimiter As String
        'Declare local variables to read the text file.
        Dim strBuff As String
        Dim strData() As String = Nothing
        Dim sr As StreamReader = Nothing
        Dim lines As Integer = 0


        'Open the file to read it.
        Try
            sr = FileUtilities.OpenStreamReader(strFilePath, True)
            If sr Is Nothing Then Return Nothing
            strBuff = String.Empty

            Do
                Try
                    'Read a line from the file and store it in the str String.
                    strBuff = sr.ReadLine()
                    ' Blank lines are skipped, so strData indexes don't follow file line numbers.
                    ' Lines holding only spaces are kept. In VB, Nothing also compares equal to
                    ' String.Empty, so the end-of-file result is never stored.
                    If strBuff <> String.Empty Then
                        ReDim Preserve strData(lines)
                        strData(lines) = strBuff
                        lines += 1
                    End If
                Catch et As IOException
                    Return Nothing
                Catch eo As OutOfMemoryException

                Catch en As NullReferenceException

                End Try
            Loop Until strBuff Is Nothing
        Finally
            If sr IsNot Nothing Then sr.Dispose()
        End Try
        If strData Is Nothing Then Return Nothing

        'get the appropriate delimiter character
        delimiter = String.Empty

        ' Index order must match the combo box items and the table in ExportData. With an unknown
        ' index the delimiter stays empty, and Split then returns the whole line as a single
        ' field.
        Select Case delimiterIndex
            Case 0 : delimiter = "|"
            Case 1 : delimiter = "/"
            Case 2 : delimiter = ","
            Case 3 : delimiter = ";"
            Case 4 : delimiter = vbTab
            Case Else

        End Select

        Dim myWords As New TCollection(Of WordItem)
        Dim myWordItem As WordItem = Nothing
        'split at delimiters

        For i As Integer = 0 To strData.Length - 1
            'create a new word item for each line and add it to the list
            myWordItem = New WordItem
            ' Example with "|": "cat|1|noun" under Words, Levels, Classifications gives Word
            ' "cat", Level "1" and Classification "noun". Fields are not trimmed.
            Dim strSplitOut() As String = Split(strData(i), delimiter)

            For j As Integer = 0 To strSplitOut.Length - 1

                ' Fields past the sixth are ignored. A line with fewer fields leaves the remaining
                ' properties unset.
                Select Case j

                    Case 0 : myWordItem = GetColumnValue(col1, myWordItem, strSplitOut(j))
                    Case 1 : myWordItem = GetColumnValue(col2, myWordItem, strSplitOut(j))
                    Case 2 : myWordItem = GetColumnValue(col3, myWordItem, strSplitOut(j))
                    Case 3 : myWordItem = GetColumnValue(col4, myWordItem, strSplitOut(j))
                    Case 4 : myWordItem = GetColumnValue(col5, myWordItem, strSplitOut(j))
                    Case 5 : myWordItem = GetColumnValue(col6, myWordItem, strSplitOut(j))
                    Case Else
                End Select
            Next
            myWords.Add(myWordItem)
        Next
        Return myWords
    End Function

    ''' <summary>
    ''' Column names must match these strings exactly. A name matching none of them leaves the item
    ''' unchanged, so that field is dropped. If the same name is chosen for two positions, the later
    ''' field overwrites the earlier one. The same item is returned.
    ''' </summary>
    Private Function GetColumnValue(ByVal col As String, ByVal myWordItem As WordItem, ByVal splitout As String) As WordItem
        If col = "Words" Then
            myWordItem.Word = splitout
        End If
        If col = "Levels" Then
            myWordItem.Level = splitout
        End If
        If col = "Classifications" Then
            myWordItem.Classification = splitout
        End If
        If col = "Clues 1" Then
            myWordItem.Clue1 = splitout
        End If
        If col = "Clues 2" Then
            myWordItem.Clue2 = splitout
        End If
        If col = "Clues 3" Then
            myWordItem.Clue3 = splitout
        End If
        Return myWordItem
    End Function

    ''' <summary>
    ''' Takes the data in the grid and puts it into a delimited text file.
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ExportWordlist() As Boolean

        'check for data
        If CheckForData() = False Then Return False
        Dim filePath As String = String.Empty

        Using saveFileDialog1 As New SaveFileDialog
            saveFileDialog1.AddExtension = True
            saveFileDialog1.ValidateNames = True
            saveFileDialog1.DefaultExt = ".txt"
            saveFileDialog1.Filter = "Text (*.txt)|*.txt"
            saveFileDialog1.InitialDirectory = FileUtilities.AcquireImportExportFolderWordLists

            If saveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                If saveFileDialog1.FileName Is Nothing Then
                    Return False
                End If
            Else
                Return False
            End If
            filePath = saveFileDialog1.FileName
        End Using

        'set default import folder
        FormWorkspace.AppSettings.ImportExportFolderWordlists = Path.GetDirectoryName(filePath)

        'refresh the screen before exporting
        Me.Refresh()

        'gather data for export to text file
        ExportData(filePath)
        Return True
    End Function

    Private Function ExportData(ByVal filePath As String) As Boolean
        ' An empty path returns False without writing anything.
        If filePath = String.Empty Then Return False

        Try
            Dim str As String = String.Empty
            Dim mySb As New StringBuilder
            Dim delimiter As String = String.Empty

            ' Same index table as the import. An unknown index gives an empty delimiter, and the
            ' fields then run together.
            Select Case FormWorkspace.AppSettings.DelimiterIndex
                Case 0 : delimiter = "|"
                Case 1 : delimiter = "/"
                Case 2 : delimiter = ","
                Case 3 : delimiter = ";"
                Case 4 : delimiter = vbTab
                Case Else
            End Select

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'Loop through all of the rows in the grid.
            Dim row As DataGridViewRow

            For Each row In DataGridView1.Rows
                Try
                    If row.IsNewRow Then Continue For

                    ' Field order is fixed, using grid columns 2 to 7 whatever mapping an import
                    ' used. Every line carries all six positions.
                    str = CStr(row.Cells(2).Value) + delimiter +
                        CStr(row.Cells(3).Value) + delimiter +
                        CStr(row.Cells(4).Value) + delimiter +
                        CStr(row.Cells(5).Value) + delimiter +
                        CStr(row.Cells(6).Value) + delimiter +
                        CStr(row.Cells(7).Value)
                    ' The line is built in full before being appended. A row that throws is
                    ' therefore left out entirely rather than written in part.
                    mySb.Append(str)
                    mySb.Append(vbNewLine)
                Catch nex As NullReferenceException
                End Try
            Next
            ' The file is written only after every row has been collected, in a single Write.
            Dim sw As StreamWriter = Nothing

            Try
                sw = FileUtilities.OpenStreamWriter(filePath, True)
                'Write a string to the file.
                If sw IsNot Nothing Then sw.Write(mySb.ToString)

            Finally
                'Close the file.
                If sw IsNot Nothing Then sw.Dispose()
            End Try
            Return True
        Finally
            ' The cursor is restored even when writing throws.
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Builds a list of the unique words in a text file that have at least the minimum number of characters.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MagicDistiller()

        ' deleteFirst becomes True when the user picks No, meaning append.
        Dim deleteFirst As Boolean

        Try
            'Bring up option to close current file
            If DataGridView1.Rows.Count > 1 Then
                Select Case Utilities.ShowQuestionMessageYesNoCancel(Me, "Close the current word list?" + vbCrLf + vbCrLf + vbCrLf + "(Select No to append distilled list to current list.)")
                    Case Windows.Forms.DialogResult.Yes

                    Case Windows.Forms.DialogResult.No
                        deleteFirst = True

                    Case Windows.Forms.DialogResult.Cancel
                        Return

                End Select
            End If
            If Not deleteFirst Then
                If Not OkToClose() Then
                    Return
                End If
            End If

            Dim inputFile As String = String.Empty

            Using openFileDialog1 As New Windows.Forms.OpenFileDialog
                openFileDialog1.ValidateNames = True
                openFileDialog1.InitialDirectory = FileUtilities.AcquireTextDistillerFolder
                openFileDialog1.Filter = "Text File (*.txt)|*.txt"

                If openFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    inputFile = openFileDialog1.FileName
                    If inputFile Is Nothing Then
                        Return
                    End If
                Else
                    Return
                End If
            End Using

            Dim inputFileString As String = String.Empty    'Stores the entire input file
            Dim strLine As String = String.Empty
            ' Starts with two slots. After the first word is stored, UBound always equals
            ' numberOfWords, so one unused slot stays at the end. That is why both loops stop at
            ' UBound - 1.
            Dim tempStringArray(1) As String
            Dim inputFileSS As String = String.Empty        'Current portion of the input file
            Dim minSubWordLength As Integer
            Dim mySubWordStart As Integer                   'last start of sub word found
            Dim numberOfWords As Integer                    'index of the next free slot in tempStringArray
            Dim lineCount As Integer
            Dim isFound As Boolean
            Dim j As Integer
            Dim newItem As WordItem

            'remember the folder of the distilled file
            FormWorkspace.AppSettings.TextDistillerFolder = Path.GetDirectoryName(inputFile)

            'Use a brief pause to enable screen to refresh.            
            Utilities.PauseForEvents(100)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim sr As StreamReader = Nothing

            'Fill string with input file
            Try
                sr = FileUtilities.OpenStreamReader(inputFile, True)
                ' Returning here still runs the outer Finally, which restores the cursor.
                If sr Is Nothing Then Return
                Do
                    strLine = sr.ReadLine
                    If strLine IsNot Nothing Then
                        strLine = strLine.Trim
                        If strLine <> String.Empty Then
                            ' Each line is joined with a leading comma. Because the comma is a
                            ' delimiter, words never merge across lines. For example, lines "the
                            ' cat" and "sat" become ",the cat,sat".
                            inputFileString = inputFileString & "," & strLine
                            lineCount = lineCount + 1
                        End If
                    End If
                Loop Until strLine Is Nothing
            Finally
                If sr IsNot Nothing Then sr.Dispose()
            End Try

            'Use these delimiters to define a word in the text.
            Dim delimiters() As Char = {" "c, ","c, "."c, ":"c, ";"c, "?"c, "!"c, ")"c, "("c, "&"c, """"c, ControlChars.Tab, ControlChars.Lf, ControlChars.Cr}
            numberOfWords = 0
            'Minimum allowable length of subwords
            minSubWordLength = FormWorkspace.AppSettings.MagicDistillerMinChars

            Do
                'Find the end of the current word.
                j = inputFileString.IndexOfAny(delimiters, mySubWordStart)

                'If this is the last word, set j to the end of the string.
                If j = -1 Then
                    j = inputFileString.Length
                End If

                ' j equals the start at the leading comma and between consecutive delimiters.
                ' Those empty pieces are skipped here.
                If j <> mySubWordStart Then
                    inputFileSS = inputFileString.Substring(mySubWordStart, j - mySubWordStart)

                    ' Shorter pieces are dropped. With a minimum of 3, "a" and "is" are skipped
                    ' and "cat" is kept.
                    If inputFileSS.Length >= minSubWordLength Then
                        'this loop checks each word in the list against the subword, 
                        'variable is set to false before the loop,
                        'then set to true if the subword matches an item in the list 

                        isFound = False
                        ' A linear search by string equality. No case change or trimming is
                        ' applied, so the first occurrence is stored exactly as written.
                        For i As Integer = 0 To UBound(tempStringArray) - 1
                            If (inputFileSS = tempStringArray(i)) Then isFound = True

                        Next
                        'add word to the list if isFound=false
                        If Not (isFound) Then

                            ReDim Preserve tempStringArray(numberOfWords + 1)
                            'add word
                            tempStringArray(numberOfWords) = inputFileString.Substring(mySubWordStart, j - mySubWordStart)
                            numberOfWords = numberOfWords + 1
                        End If
                    End If
                End If

                'Move on to the next word.
                mySubWordStart = j + 1

            Loop Until mySubWordStart >= inputFileString.Length

            'make list
            'populate word list from file data
            m_words.Clear()

            For numberOfWords = 0 To UBound(tempStringArray) - 1
                newItem = New WordItem
                newItem.Word = tempStringArray(numberOfWords)
                m_words.Add(newItem)
            Next
            'Update the Collection List
            'update the document
            If Not deleteFirst Then
                FilterLevels.Clear()
                FilterClassifications.Clear()
            End If
            CollectionToGrid(m_words, deleteFirst)
            ' These are cleared again after filling the grid, on both the replace and the append
            ' paths.
            FilterLevels.Clear()
            FilterClassifications.Clear()
            UpdateFileInfo("Distilled")

            m_documentChanged = True
            EnableSaveMenu(True)
            EnableGeneralMenu(True)
        Finally
            ' Runs on every exit, including a cancelled dialog and the early returns, so the wait
            ' cursor is always reset.
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub

#End Region

End Class
End Namespace
