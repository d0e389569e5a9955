Imports System.Text

Namespace Miscellaneous

    ''' <summary>
    ''' Rolls Boggle boards and finds every dictionary word on a board. A board is a string of
    ''' N x N letters read row by row (16 for the usual 4 x 4 board); the letter Q stands for the
    ''' "Qu" face. A word is a path through adjacent cells (across, up, down or diagonally) that uses
    ''' no cell twice.
    ''' </summary>
    Public Class BoggleSolver

        ''' <summary>
        ''' The sixteen dice of the game; "Q" is the "Qu" face.
        ''' </summary>
        Private Shared ReadOnly Dice() As String = { _
            "AAEEGN", "ABBJOO", "ACHOPS", "AFFKPS", "AOOTTW", "CIMOTU", "DEILRX", "DELRVY", _
            "DISTTY", "EEGHNW", "EEINSU", "EHRTVW", "EIOSST", "ELRTTY", "HIMNQU", "HLNNRZ"}

        Private Shared ReadOnly s_random As New Random

        Private ReadOnly m_dictionary As BoggleDictionary

        Public Sub New()
            Me.New(BoggleDictionary.DefaultDictionary)
        End Sub

        Public Sub New(ByVal dictionary As BoggleDictionary)
            m_dictionary = dictionary
        End Sub

        ''' <summary>
        ''' Shakes the dice into the sixteen places and rolls each one.
        ''' </summary>
        Public Function RandomBoard() As String
            Dim order As New List(Of Integer)
            For i As Integer = 0 To Dice.Length - 1
                order.Add(i)
            Next
            Dim board As New StringBuilder
            SyncLock s_random
                For i As Integer = order.Count - 1 To 1 Step -1
                    Dim j As Integer = s_random.Next(i + 1)
                    Dim swap As Integer = order(i)
                    order(i) = order(j)
                    order(j) = swap
                Next
                For Each dieIndex As Integer In order
                    Dim die As String = Dice(dieIndex)
                    board.Append(die(s_random.Next(die.Length)))
                Next
            End SyncLock
            Return board.ToString
        End Function

        ''' <summary>
        ''' Every different word of at least minLength letters ("Qu" counts as two) that the board
        ''' holds, in alphabetical order.
        ''' </summary>
        Public Function Solve(ByVal board As String, ByVal minLength As Integer) As BoggleSolutionsDto
            Dim solutions As New BoggleSolutionsDto
            solutions.Board = If(board, String.Empty)
            Dim size As Integer = CInt(Math.Floor(Math.Sqrt(solutions.Board.Length)))
            If size < 1 OrElse m_dictionary Is Nothing Then Return solutions

            Dim cells(size * size - 1) As String
            For i As Integer = 0 To cells.Length - 1
                Dim letter As String = solutions.Board.Substring(i, 1).ToLowerInvariant
                cells(i) = If(letter = "q", "qu", letter)
            Next

            Dim found As New SortedSet(Of String)(StringComparer.Ordinal)
            Dim used(cells.Length - 1) As Boolean
            For start As Integer = 0 To cells.Length - 1
                Search(cells, size, start, String.Empty, used, minLength, found)
            Next

            For Each word As String In found
                Dim dto As New BoggleWordDto
                dto.Word = word
                solutions.Solutions.Add(dto)
            Next
            Return solutions
        End Function

        Private Sub Search(ByVal cells() As String, ByVal size As Integer, ByVal cell As Integer, ByVal prefix As String, ByVal used() As Boolean, ByVal minLength As Integer, ByVal found As SortedSet(Of String))
            Dim word As String = prefix & cells(cell)
            If Not m_dictionary.IsPrefix(word) Then Return
            If word.Length >= minLength AndAlso m_dictionary.Contains(word) Then found.Add(word)

            used(cell) = True
            Dim row As Integer = cell \ size
            Dim column As Integer = cell Mod size
            For rowStep As Integer = -1 To 1
                For columnStep As Integer = -1 To 1
                    Dim nextRow As Integer = row + rowStep
                    Dim nextColumn As Integer = column + columnStep
                    If nextRow >= 0 AndAlso nextRow < size AndAlso nextColumn >= 0 AndAlso nextColumn < size Then
                        Dim nextCell As Integer = nextRow * size + nextColumn
                        If Not used(nextCell) Then Search(cells, size, nextCell, word, used, minLength, found)
                    End If
                Next
            Next
            used(cell) = False
        End Sub

    End Class

    ''' <summary>
    ''' The words found on one board.
    ''' </summary>
    Public Class BoggleSolutionsDto
        Public Property Board() As String = String.Empty
        Public ReadOnly Property Solutions() As New List(Of BoggleWordDto)
    End Class

    ''' <summary>
    ''' One word found on a board, in lower case.
    ''' </summary>
    Public Class BoggleWordDto
        Public Property Word() As String = String.Empty
    End Class

End Namespace
