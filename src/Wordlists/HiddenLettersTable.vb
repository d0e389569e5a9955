Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
    ''' <summary>
    ''' One word of the Hidden Letters activity as a row of letter squares. Some letters are hidden:
    ''' their squares are empty on the sheet and show the letter, in the key colour, on the key.
    ''' </summary>
    Public Class HiddenLettersTable
        Inherits Items.Item

#Region "Member Variables"
        Private m_word As String = String.Empty
        Private m_cells As New TCollection(Of XLabel)
#End Region

#Region "Build and Refresh"
        ''' <summary>
        ''' One square per character of the word. Spaces get a square without lines.
        ''' </summary>
        Public Sub Build(ByVal word As String)
            m_word = If(word, String.Empty)
            m_cells.Clear()
            Dim myLabel As XLabel
            For i As Integer = 0 To m_word.Length - 1
                myLabel = New XLabel
                myLabel.Index = i
                myLabel.OriginalTextCase = m_word.Substring(i, 1)
                m_cells.Add(myLabel)
            Next
        End Sub

        ''' <summary>
        ''' Sizes the squares, applies the text case and chooses which letters are hidden. At least
        ''' one letter always stays visible, so a 4-letter word hides at most 3 letters. The hidden
        ''' squares follow from the word itself, so a refresh or a reopened file hides the same
        ''' letters again.
        ''' </summary>
        Public Sub Refresh(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal squareSize As Integer, ByVal textCase As Integer, _
                           ByVal hiddenLetters As Integer, ByVal gridLineColor As Color, ByVal gridLineWidth As Integer)
            Dim letterPositions As New List(Of Integer)
            For Each myLabel As XLabel In m_cells
                With myLabel
                    .Text = StringUtilities.ChangeTextCase(.OriginalTextCase, textCase)
                    .Font = font
                    .Color = color
                    .KeyColor = keyColor
                    .Width = squareSize
                    .Height = squareSize
                    .Alignment = StringAlignment.Center
                    .LineAlignment = StringAlignment.Center
                    .DrawInRectangle = True
                    .TextOnKeyOnly = False
                    .Borders.Color = gridLineColor
                    .Borders.Width = gridLineWidth
                    Dim isLetter As Boolean = (.OriginalTextCase.Trim <> String.Empty)
                    .Borders.Visible = isLetter
                    .Borders.Top = isLetter
                    .Borders.Bottom = isLetter
                    .Borders.Left = isLetter
                    .Borders.Right = isLetter
                    If isLetter Then letterPositions.Add(.Index)
                End With
            Next

            Dim hideCount As Integer = hiddenLetters
            If hideCount > letterPositions.Count - 1 Then hideCount = letterPositions.Count - 1

            ' The seed comes from the letters, so the same word always hides the same squares.
            Dim seed As Integer
            For i As Integer = 0 To m_word.Length - 1
                seed = (seed * 31 + AscW(m_word(i))) Mod 1000003
            Next
            Dim myRandom As New Random(seed)
            Dim position As Integer
            For i As Integer = 1 To hideCount
                position = myRandom.Next(letterPositions.Count)
                ' A hidden letter shows only on the key, in the key colour.
                m_cells(letterPositions(position)).TextOnKeyOnly = True
                letterPositions.RemoveAt(position)
            Next

            Me.Width = squareSize * m_cells.Count
            Me.Height = squareSize
        End Sub

        Public Sub RefreshKeyColor(ByVal keyColor As Color)
            For Each myLabel As XLabel In m_cells
                myLabel.KeyColor = keyColor
            Next
        End Sub

        Public Sub ApplyFontColorChange(ByVal newColor As Color)
            For Each myLabel As XLabel In m_cells
                myLabel.Color = newColor
            Next
        End Sub
#End Region

#Region "Format"
        ''' <summary>
        ''' The squares sit side by side from left; there is no column to centre in.
        ''' </summary>
        Public Overloads Sub SetLocationLeft(ByVal left As Integer)
            Me.Left = left
            Dim currentLeft As Integer = left
            For Each myLabel As XLabel In m_cells
                myLabel.Left = currentLeft
                currentLeft += myLabel.Width
            Next
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
            For Each myLabel As XLabel In m_cells
                myLabel.Top = top
            Next
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left += leftAdjustment
            For Each myLabel As XLabel In m_cells
                myLabel.Left += leftAdjustment
            Next
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top += topAdjustment
            For Each myLabel As XLabel In m_cells
                myLabel.Top += topAdjustment
            Next
        End Sub
#End Region

#Region "Output"
        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            For Each myLabel As XLabel In m_cells
                myLabel.DrawBorders(graphics, offsetLeft, offsetTop, zoom)
            Next
            For Each myLabel As XLabel In m_cells
                myLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next
        End Sub
#End Region

#Region "Clone"
        Public Overrides Function Clone() As Object
            Dim myTable As HiddenLettersTable = CType(Me.MemberwiseClone, HiddenLettersTable)
            Dim myCells As New TCollection(Of XLabel)
            Dim copy As XLabel
            For Each myLabel As XLabel In m_cells
                copy = CType(myLabel.Clone, XLabel)
                copy.Borders = CType(myLabel.Borders.Clone, Borders)
                myCells.Add(copy)
            Next
            myTable.m_cells = myCells
            Return myTable
        End Function
#End Region

    End Class
End Namespace
