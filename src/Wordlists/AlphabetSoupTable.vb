Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
    ''' <summary>
    ''' The Alphabet Soup puzzle: one row of letter squares per word line. Every line has the same
    ''' odd length, and its middle square is the missing letter: empty on the sheet, filled in the key
    ''' colour on the key. On the key a capsule (or line) also marks where the word lies in its row.
    ''' </summary>
    Public Class AlphabetSoupTable
        Inherits Items.Item

#Region "Member Variables"
        Private m_rows As New TCollection(Of Row)
        Private m_columnCount As Integer
        Private m_cellWidth As Integer
        Private m_leftAdjustment As Integer
#End Region

#Region "Build"
        ''' <summary>
        ''' One row per word. The row text is ModifiedWord, the answer is Word (both already in the
        ''' chosen case). The word is looked for at the positions that cover the middle square, so
        ''' the marked letters always include the missing one.
        ''' </summary>
        Public Sub Build(ByVal words As TCollection(Of WordItem))
            m_rows.Clear()
            m_columnCount = 0
            If words Is Nothing Then Exit Sub

            Dim myRow As Row
            Dim myLabel As XLabel
            Dim line As String
            Dim answer As String
            Dim middle As Integer
            For i As Integer = 0 To words.Count - 1
                line = If(words(i).ModifiedWord, String.Empty)
                answer = If(words(i).Word, String.Empty)
                If line.Length > m_columnCount Then m_columnCount = line.Length

                myRow = New Row
                myRow.Index = i
                middle = line.Length \ 2
                For j As Integer = 0 To line.Length - 1
                    myLabel = New XLabel
                    myLabel.Index = j
                    myLabel.Text = line.Substring(j, 1)
                    ' Only the missing letter is kept off the sheet.
                    myLabel.TextOnKeyOnly = (j = middle)
                    myRow.Cells.Add(myLabel)
                Next

                ' Example: line "qzcatxy" (middle 3) and word "cat": starts 1 to 3 cover the
                ' middle, and "cat" is found at 2.
                myRow.WordStart = -1
                If answer.Length > 0 Then
                    For start As Integer = Math.Max(0, middle - answer.Length + 1) To middle
                        If start + answer.Length <= line.Length AndAlso _
                           String.Compare(line.Substring(start, answer.Length), answer, StringComparison.CurrentCultureIgnoreCase) = 0 Then
                            myRow.WordStart = start
                            myRow.WordLength = answer.Length
                            Exit For
                        End If
                    Next
                End If

                m_rows.Add(myRow)
            Next
        End Sub

        ''' <summary>
        ''' Counts the bad words found in the lines, each line read whole.
        ''' </summary>
        Public Function BadWordCheck() As Integer
            Dim count As Integer
            Dim line As String
            For Each myRow As Row In m_rows
                line = String.Empty
                For Each myLabel As XLabel In myRow.Cells
                    line &= myLabel.Text
                Next
                If line.Trim <> String.Empty Then
                    count += Utilities.BadWordsInText(line, True)
                End If
            Next
            Return count
        End Function
#End Region

#Region "Refresh"
        ''' <summary>
        ''' Squares are one and a half lines of text high, smaller when a row would be wider than
        ''' the column. The grid is centred in the column.
        ''' </summary>
        Public Sub Refresh(ByVal myFont As Font, ByVal color As Color, ByVal keyColor As Color, ByVal columnWidth As Integer, _
                           ByVal keyStyle As KeyStyleEnumeration, ByVal keyLineWidth As Integer, ByVal gridLineColor As Color, _
                           ByVal gridLineWidth As Integer, ByVal keyLineColor As Color)
            m_cellWidth = CInt(StringUtilities.GetSingleLineStringHeight("M", myFont) * 1.5)
            If m_columnCount > 0 AndAlso m_columnCount * m_cellWidth > columnWidth Then
                m_cellWidth = columnWidth \ m_columnCount
            End If

            Me.Width = m_cellWidth * m_columnCount
            Me.Height = m_cellWidth * m_rows.Count

            Dim spare As Integer = columnWidth - Me.Width
            If spare > 1 Then
                m_leftAdjustment = spare \ 2
            Else
                m_leftAdjustment = 0
            End If

            For Each myRow As Row In m_rows
                For Each myLabel As XLabel In myRow.Cells
                    With myLabel
                        .Font = myFont
                        .Color = color
                        .KeyColor = keyColor
                        .Width = m_cellWidth
                        .Height = m_cellWidth
                        .Alignment = StringAlignment.Center
                        .LineAlignment = StringAlignment.Center
                        .DrawInRectangle = True
                        .Borders.Visible = True
                        .Borders.Top = True
                        .Borders.Bottom = True
                        .Borders.Left = True
                        .Borders.Right = True
                        .Borders.Color = gridLineColor
                        .Borders.Width = gridLineWidth
                    End With
                Next

                With myRow.Marker
                    .Style = keyStyle
                    .LineWidth = keyLineWidth
                    .Color = keyLineColor
                    .CellWidth = m_cellWidth
                    ' The word always reads from left to right.
                    .Direction = 0
                    .CellStart = myRow.WordStart
                    .CellEnd = myRow.WordStart + myRow.WordLength - 1
                End With
            Next
        End Sub
#End Region

#Region "Format"
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            Me.Left = left + m_leftAdjustment
            For Each myRow As Row In m_rows
                myRow.SetLocationLeft(Me.Left, m_cellWidth)
            Next
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
            Dim rowTop As Integer = top
            For Each myRow As Row In m_rows
                myRow.SetLocationTop(rowTop, m_cellWidth)
                rowTop += m_cellWidth
            Next
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left += leftAdjustment
            For Each myRow As Row In m_rows
                myRow.AdjustLocationLeft(leftAdjustment)
            Next
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top += topAdjustment
            For Each myRow As Row In m_rows
                myRow.AdjustLocationTop(topAdjustment)
            Next
        End Sub
#End Region

#Region "Output"
        ''' <summary>
        ''' Grid lines, then letters, then (key only) the word markers on top.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            For Each myRow As Row In m_rows
                For Each myLabel As XLabel In myRow.Cells
                    myLabel.DrawBorders(graphics, offsetLeft, offsetTop, zoom)
                Next
            Next
            For Each myRow As Row In m_rows
                For Each myLabel As XLabel In myRow.Cells
                    myLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                Next
            Next
            If drawKey Then
                For Each myRow As Row In m_rows
                    If myRow.WordStart >= 0 Then myRow.Marker.Draw(graphics, offsetLeft, offsetTop, zoom)
                Next
            End If
        End Sub
#End Region

#Region "Clone"
        Public Overrides Function Clone() As Object
            Dim myTable As AlphabetSoupTable = CType(Me.MemberwiseClone, AlphabetSoupTable)
            myTable.m_rows = CType(m_rows.Clone, TCollection(Of Row))
            Return myTable
        End Function
#End Region

        ''' <summary>
        ''' One puzzle line: its letter squares, where the word lies (WordStart is -1 when it was
        ''' not found) and the key marker over the word.
        ''' </summary>
        Friend Class Row
            Implements ICloneable

            Public Property Index As Integer
            Public Property WordStart As Integer
            Public Property WordLength As Integer
            Public Property Left As Integer
            Public Property Top As Integer
            Public Property Cells As New TCollection(Of XLabel)
            Public Property Marker As New Capsule

            Public Sub SetLocationLeft(ByVal left As Integer, ByVal cellWidth As Integer)
                Me.Left = left
                Dim cellLeft As Integer = left
                For Each myLabel As XLabel In Cells
                    myLabel.Left = cellLeft
                    cellLeft += cellWidth
                Next
                ' The marker runs between the centres of the first and last squares of the word.
                Marker.X1 = left + Marker.CellStart * cellWidth + cellWidth \ 2
                Marker.X2 = left + Marker.CellEnd * cellWidth + cellWidth \ 2
            End Sub

            Public Sub SetLocationTop(ByVal top As Integer, ByVal cellWidth As Integer)
                Me.Top = top
                For Each myLabel As XLabel In Cells
                    myLabel.Top = top
                Next
                Marker.Y1 = top + cellWidth \ 2
                Marker.Y2 = top + cellWidth \ 2
            End Sub

            Public Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
                Me.Left += leftAdjustment
                For Each myLabel As XLabel In Cells
                    myLabel.Left += leftAdjustment
                Next
                Marker.X1 += leftAdjustment
                Marker.X2 += leftAdjustment
            End Sub

            Public Sub AdjustLocationTop(ByVal topAdjustment As Integer)
                Me.Top += topAdjustment
                For Each myLabel As XLabel In Cells
                    myLabel.Top += topAdjustment
                Next
                Marker.Y1 += topAdjustment
                Marker.Y2 += topAdjustment
            End Sub

            Public Function Clone() As Object Implements ICloneable.Clone
                Dim myRow As Row = CType(Me.MemberwiseClone, Row)
                Dim myCells As New TCollection(Of XLabel)
                Dim copy As XLabel
                For Each myLabel As XLabel In Cells
                    copy = CType(myLabel.Clone, XLabel)
                    copy.Borders = CType(myLabel.Borders.Clone, Borders)
                    myCells.Add(copy)
                Next
                myRow.Cells = myCells
                ' Capsule.Clone shares its drawing helpers, which Draw recomputes every time.
                myRow.Marker = CType(Marker.Clone, Capsule)
                Return myRow
            End Function
        End Class

    End Class
End Namespace
