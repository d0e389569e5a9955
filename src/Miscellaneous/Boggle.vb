' Builds a Boggle puzzle activity from a random letter board and the list of words the solver
' finds in it. GenerateNewData picks the board, retrying when bad words turn up. BuildTable lays
' the board into a table and recomputes the word list from that board. CreateWordBank then hands
' the word list to the word bank. After a file is opened, only the table and word list are rebuilt
' from the stored board, so the same board is kept. AddToDisplayColumn stacks the instructions,
' the table and the word bank into one display element for the page.
Namespace Miscellaneous
Public Class Boggle
    Inherits MiscellaneousActivity
#Region " Variables "
    ''' <summary>
    ''' Letters of the current board, which both the solver and MyTable.Build read; Browsable
    ''' exposes it in the property grid.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property MyBoggleBoard As String = String.Empty
    ''' <summary>
    ''' The getter returns this same instance, so the Clear and Add calls in GenerateNewData and
    ''' BuildTable are seen by every holder of the list. The list is ordered by word length and
    ''' alphabetically within each length.
    ''' </summary>
    Private _myBoggleWords As New System.Collections.ArrayList
    Public ReadOnly Property MyBoggleWords() As System.Collections.ArrayList
        Get
            Return _myBoggleWords
        End Get
    End Property

    Public Property MyTable As New BoggleTable
    Public Property MyWordBank As New BoggleWordBank
    Public Property BadWordOptions As New BadWordCheckProperties
#End Region

#Region " Methods "
    ''' <summary>
    ''' The grid shows the initial properties first, then the word bank, bad-word options,
    ''' appearance and instructions. The enumerator from GetInitialProperties is passed on to the
    ''' word bank.
    ''' </summary>
    Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
        Dim myIndex As VisualHint.SmartPropertyGrid.PropertyEnumerator = Me.GetInitialProperties(propGrid)
        Me.MyWordBank.GetProperties(propGrid, myIndex)
        Me.BadWordOptions.GetProperties(propGrid)
        Me.Appearance.GetProperties(propGrid)
        Me.Instructions.GetProperties(propGrid)
    End Sub

    ''' <summary>
    ''' The scoring text in the instructions is display text only; nothing in this class computes a
    ''' score.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.ElementName = "Miscellaneous.Boggle"
        Me.Name = "Boggle"
        Me.Instructions.MyText = "Find as many words as you can. " & _
            "The letters forming the word can be connected in any direction but must be in the correct " & _
            "order and only used once. Scoring: 3 letters = 1 point, 4=1, 5=2, 6=3, 7=5, 8 or more=11."
        Me.Appearance.HasColumns = False
        Me.Appearance.HasAnswerLines = True
        Me.HasSubNumbering = False
    End Sub
    ''' <summary>
    ''' The new board must exist before BuildTable solves it and before CreateWordBank reads the
    ''' word list; the base call runs last.
    ''' </summary>
    Public Overrides Sub ExerciseSetGenerate()
        Me.GenerateNewData()
        Me.BuildTable()
        Me.CreateWordBank()
        MyBase.ExerciseSetGenerate()
    End Sub
    ''' <summary>
    ''' Solving the stored board again restores the table and word list before the base setup runs.
    ''' </summary>
    Public Overrides Sub SetupAfterOpen()
        Me.BuildTable()
        Me.CreateWordBank()
        MyBase.SetupAfterOpen()
    End Sub
    Public Overrides Sub Refresh()
        Me.MyWordBank.RefreshFormat(Me.Appearance.MyKeyColor, Me.Appearance.MyAnswerLineColor, _
            Me.Appearance.MyAnswerLineWidth, Me.Appearance.MyAnswerLineVisibility, Me.Appearance.MyAnswerLineDashStyle)
        MyBase.Refresh()
    End Sub
    ''' <summary>
    ''' Makes up to 11 attempts (counter 0 to 10), each with a fresh solver and a random board
    ''' solved for words of at least 3 letters. The loop stops at the first board whose word list
    ''' has no bad words. When bad-word checking is off, BadWordCheck returns 0, so the first board
    ''' is kept. If all 11 boards contain bad words, the last one stays.
    ''' </summary>
    Public Overrides Sub GenerateNewData()
        For counter As Integer = 0 To 10
            Dim mySolver As BoggleSolver = New BoggleSolver
            Me.MyBoggleBoard = mySolver.RandomBoard()
            Dim mySolution As BoggleSolutionsDto = mySolver.Solve(Me.MyBoggleBoard, 3)

            Dim myList As System.Collections.ArrayList = New System.Collections.ArrayList
            For Each word As BoggleWordDto In mySolution.Solutions
                myList.Add(word.Word)
            Next
            ' An alphabetical sort followed by one pass per length gives length-major order. For
            ' example, TAR, ART and STAR sort to ART, STAR, TAR; the size-3 pass adds ART and TAR,
            ' and the size-4 pass adds STAR. Words longer than 16 letters are never added.
            myList.Sort()

            ' The list is cleared before refilling because BadWordCheck reads MyBoggleWords and
            ' must see only this board's words.
            Me.MyBoggleWords.Clear()
            Dim text As String = String.Empty
            For size As Integer = 3 To 16
                For index As Integer = 0 To myList.Count - 1
                    text = CStr(myList(index))
                    If text.Length = size Then Me.MyBoggleWords.Add(text)
                Next
            Next

            If Me.BadWordCheck() = 0 Then Exit For
        Next
    End Sub
    ''' <summary>
    ''' The word list is built the same way as in GenerateNewData. This method only sets
    ''' ShowBadWordWarning and never clears it.
    ''' </summary>
    Private Sub BuildTable()
        Me.MyTable.Build(Me.MyBoggleBoard)
        Dim mySolver As BoggleSolver = New BoggleSolver
        Dim mySolution As BoggleSolutionsDto = mySolver.Solve(Me.MyBoggleBoard, 3)

        Dim myList As System.Collections.ArrayList = New System.Collections.ArrayList
        For Each word As BoggleWordDto In mySolution.Solutions
            myList.Add(word.Word)
        Next
        myList.Sort()

        Me.MyBoggleWords.Clear()
        Dim text As String = String.Empty
        For size As Integer = 3 To 16
            For index As Integer = 0 To myList.Count - 1
                text = CStr(myList(index))
                If text.Length = size Then Me.MyBoggleWords.Add(text)
            Next
        Next

        If Me.BadWordCheck() > 0 Then
            Me.ShowBadWordWarning = True
        End If
    End Sub
    ''' <summary>
    ''' Blank entries are skipped and words are trimmed before checking. When checking is off, the
    ''' method returns 0 and leaves BadWordCount unchanged.
    ''' </summary>
    Private Function BadWordCheck() As Integer
        If Me.BadWordOptions.Active = False Then Return 0
        Dim word As String = String.Empty : Dim count As Integer
        For index As Integer = 0 To Me.MyBoggleWords.Count - 1
            word = CStr(Me.MyBoggleWords(index))
            If word.Trim <> String.Empty Then
                If Utilities.IsBadWord(word.Trim, False) Then
                    count = count + 1
                End If
            End If
        Next
        Me.BadWordCount = count
        Return count
    End Function
    Private Sub CreateWordBank()
        Me.MyWordBank.Create(Me.MyBoggleWords)
    End Sub
    ''' <summary>
    ''' Table font and colours come from Appearance; the word bank is given only the key colour.
    ''' </summary>
    Public Sub RefreshTable(ByVal columnWidth As Integer)
        Me.MyTable.Refresh(Me.Appearance.MyFont, Me.Appearance.MyColor, Me.Appearance.MyKeyColor, columnWidth)
        Me.MyWordBank.ApplyKeyColorChange(Me.Appearance.MyKeyColor)
    End Sub
    ''' <summary>
    ''' Example: with a column width of 500, padding of 10 on each side and a border width of 2,
    ''' paddingWidth and borderWidth are both 12, and tableWidth is 500 - 12 - 12 - 4 = 472.
    ''' </summary>
    Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
        Dim paddingWidth, borderWidth, tableWidth As Integer
        paddingWidth = Me.Appearance.Padding.Left + Me.Appearance.Border.LineWidth
        borderWidth = Me.Appearance.Padding.Right + Me.Appearance.Border.LineWidth
        tableWidth = column.Width - paddingWidth - borderWidth - (Me.Appearance.Border.LineWidth * 2)
        Me.RefreshTable(tableWidth)

        Dim element As DisplayElement = Nothing
        Dim subElement As DisplayStack = Nothing
        Try
            element = New DisplayElement
            element.DataElementIndex = Me.Index
            element.DataSectionIndex = column.SectionIndex
            element.Width = column.Width
            element.BackgroundColor = Me.Appearance.MyBackgroundColor
            element.Padding = Me.Appearance.Padding
            element.Border = Me.Appearance.Border

            ' The stack starts at the left offset paddingWidth; the instructions are added first
            ' and advance CurrentTop, so the table is placed under them.
            subElement = New DisplayStack(tableWidth, paddingWidth)
            Me.Instructions.AddToDisplayRow(subElement, Me.Index, Me.Numbering.MyFont, Me.Numbering.MyColor)

            Me.MyTable.ElementIndex = Me.Index
            Me.MyTable.SectionIndex = column.SectionIndex
            Me.MyTable.SetLocationLeft(subElement.CurrentLeft, subElement.Width)
            Me.MyTable.SetLocationTop(subElement.CurrentTop)
            ' The table is positioned before cloning, so the added clone carries this element's
            ' index, section and location.
            subElement.MyItems.Add(CType(MyTable.Clone, Items.Item))
            subElement.CurrentTop += Me.MyTable.Height
            subElement.Height += Me.MyTable.Height
            element.Height += subElement.Height
            element.DisplayStacks.Add(subElement)

            ' The word bank is added after the stack, below the table.
            Me.MyWordBank.AddToDisplayElement(element)

            ' Vertical padding and both border widths are added last so that column.Height
            ' includes them.
            element.Height += Me.Appearance.Padding.Top + Me.Appearance.Padding.Bottom + (Me.Appearance.Border.LineWidth * 2)
            column.Height += element.Height
            column.Elements.Add(element)
        Finally
        End Try
    End Sub
    Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As Structures.ApplyFormatChange, ByVal newFont As System.Drawing.Font)
        If applyChangeTo.WordBanks = True Then Me.MyWordBank.MyFont = newFont
        MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)
    End Sub
    Public Overrides Function EditItem(ByVal propertyId As Enumerations.PropertyIdEnumeration) As Boolean
        Select Case propertyId
            Case Enumerations.PropertyIdEnumeration.ButtonEditAnswerBankFont
                Return EditAnswerBankFont()
            Case Else
                Return MyBase.EditItem(propertyId)
        End Select
    End Function
    ''' <summary>
    ''' The dialog edits a clone of the current font, and the word bank font changes only on OK. The
    ''' return value reports whether a change was made.
    ''' </summary>
    Private Function EditAnswerBankFont() As Boolean
        Using GetFontForm As New FormFontDialog
            GetFontForm.HideColorOption = True
            GetFontForm.MyFont = CType(Me.MyWordBank.MyFont.Clone, System.Drawing.Font)
            If GetFontForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.MyWordBank.MyFont = CType(GetFontForm.MyFont.Clone, System.Drawing.Font)
                Return True
            Else
                Return False
            End If
        End Using
    End Function
    ''' <summary>
    ''' On OK the whole exercise is regenerated, so the board can change. True is returned whatever
    ''' the dialog result.
    ''' </summary>
    Public Overrides Function EditBadWords() As Boolean
        Using myForm As New FormBadWordOptions
            Dim myResult As DialogResult = myForm.ShowDialog
            If myResult = Windows.Forms.DialogResult.OK Then
                Me.ExerciseSetGenerate()
            End If
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Writes general properties, word bank and base data, in that order, inside this activity's
    ''' own element; ReadElement reads them in the same order.
    ''' </summary>
    Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        writer.WriteStartElement(Me.ElementName, "http://www.zallalor.com")
        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = Me.MyWordBank.WriteXml(writer)
        writer = MyBase.WriteElement(writer)
        writer.WriteEndElement()
        Return writer
    End Function
    Public Overrides Function WriteOptions(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If writer Is Nothing Then Throw New ArgumentNullException("writer")
        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = Me.MyWordBank.WriteOptionsXml(writer)
        writer = MyBase.WriteOptions(writer)
        Return writer
    End Function
    ''' <summary>
    ''' A null iterator is ignored without error.
    ''' </summary>
    Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
        If myIterator Is Nothing = False Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            Me.MyWordBank.ReadXml(myIterator)
            MyBase.ReadElement(myIterator)
        End If
    End Sub
    Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
        If myIterator Is Nothing = False Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            Me.MyWordBank.ReadOptionsXml(myIterator)
            MyBase.ReadOptions(myIterator)
        End If
    End Sub
    ''' <summary>
    ''' MemberwiseClone copies references, so the table and word bank are replaced with their own
    ''' clones. The word list field is not replaced, so the original and the copy share it.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim activity As Boggle = CType(Me.MemberwiseClone, Boggle)
        activity.MyTable = CType(Me.MyTable.Clone, BoggleTable)
        activity.MyWordBank = CType(Me.MyWordBank.Clone, BoggleWordBank)
        activity = CType(MyBase.CloneBase(activity), Boggle)
        Return activity
    End Function
#End Region

End Class
End Namespace
