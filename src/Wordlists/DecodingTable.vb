Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists
    ''' <summary>
    ''' The printed decoder: one cell per decoder entry, in decoder order, wrapped into as many
    ''' pairs of rows as the column width needs. The top row of a pair holds the solution (DScript),
    ''' which prints on the key, or on the sheet when it is a hint; the bottom row holds the code
    ''' (DKey) in a box. Used by Decoding and Cryptogram.
    ''' </summary>
    Public Class DecodingTable
        Inherits Items.Item

#Region "Member Variables"
        Private m_cells As New TCollection(Of Cell)
        Private m_cellWidth As Integer
        Private m_rowHeight As Integer
        Private m_pairGap As Integer
        Private m_leftAdjustment As Integer
#End Region

#Region "Build"
        ''' <summary>
        ''' Rebuilds every cell from the decoder. All cells share one width, the widest solution or
        ''' code text plus 8, so numeric codes such as "26" fit. Hints are cleared; ApplyHints sets
        ''' them again.
        ''' </summary>
        Public Sub Build(ByVal decoder As TCollection(Of DecoderItem), ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, _
                         ByVal columnWidth As Integer, ByVal solutionCase As TextCaseEnumeration, ByVal decoderCase As TextCaseEnumeration)
            m_cells.Clear()
            If decoder Is Nothing OrElse font Is Nothing Then
                Me.Width = 0
                Me.Height = 0
                Exit Sub
            End If

            m_rowHeight = StringUtilities.GetSingleLineStringHeight("M", font) + 4
            m_pairGap = m_rowHeight \ 2

            ' The cells are at least as wide as they are high, so single letters sit in squares.
            Dim textWidth As Integer
            m_cellWidth = m_rowHeight
            For Each item As DecoderItem In decoder
                textWidth = Utilities.GetStringWidth(StringUtilities.ChangeTextCase(item.DScript, solutionCase), font) + 8
                If textWidth > m_cellWidth Then m_cellWidth = textWidth
                textWidth = Utilities.GetStringWidth(StringUtilities.ChangeTextCase(item.DKey, decoderCase), font) + 8
                If textWidth > m_cellWidth Then m_cellWidth = textWidth
            Next

            ' Example: 26 entries of width 20 in a 300 wide column give 15 per row, so two pairs
            ' of rows (15 and 11 cells).
            Dim cellsPerRow As Integer = columnWidth \ m_cellWidth
            If cellsPerRow < 1 Then cellsPerRow = 1
            If decoder.Count > 0 AndAlso decoder.Count < cellsPerRow Then cellsPerRow = decoder.Count

            Dim myCell As Cell
            For i As Integer = 0 To decoder.Count - 1
                myCell = New Cell
                myCell.Index = i
                myCell.RowIndex = i \ cellsPerRow
                myCell.ColumnIndex = i Mod cellsPerRow

                ' The solution prints only on the key, in the key colour, unless it is a hint,
                ' which prints on both in the decoder colour.
                With myCell.SolutionLabel
                    .Text = StringUtilities.ChangeTextCase(decoder(i).DScript, solutionCase)
                    .Font = font
                    .Color = color
                    .KeyColor = keyColor
                    .TextOnKeyOnly = True
                    .IsHint = False
                    .Alignment = StringAlignment.Center
                    .LineAlignment = StringAlignment.Far
                    .DrawInRectangle = True
                    .Width = m_cellWidth
                    .Height = m_rowHeight
                    ' A writing line under each solution.
                    .Borders.Visible = True
                    .Borders.Bottom = True
                    .Borders.Color = color
                    .Borders.Width = 1
                End With

                With myCell.CodeLabel
                    .Text = StringUtilities.ChangeTextCase(decoder(i).DKey, decoderCase)
                    .Font = font
                    .Color = color
                    .KeyColor = keyColor
                    .Alignment = StringAlignment.Center
                    .LineAlignment = StringAlignment.Center
                    .DrawInRectangle = True
                    .Width = m_cellWidth
                    .Height = m_rowHeight
                    .Borders.Visible = True
                    .Borders.Top = True
                    .Borders.Bottom = True
                    .Borders.Left = True
                    .Borders.Right = True
                    .Borders.Color = color
                    .Borders.Width = 1
                End With

                m_cells.Add(myCell)
            Next

            Dim pairs As Integer = 0
            If decoder.Count > 0 Then pairs = (decoder.Count - 1) \ cellsPerRow + 1
            Me.Width = cellsPerRow * m_cellWidth
            If pairs > 0 Then
                Me.Height = pairs * 2 * m_rowHeight + (pairs - 1) * m_pairGap
            Else
                Me.Height = 0
            End If

            ' The decoder is centred in the column when there is room to spare.
            Dim spare As Integer = columnWidth - Me.Width
            If spare > 1 Then
                m_leftAdjustment = spare \ 2
            Else
                m_leftAdjustment = 0
            End If
        End Sub

        ''' <summary>
        ''' Marks the solutions at the hint positions so they print on the worksheet too. Every
        ''' other solution stays key only.
        ''' </summary>
        Public Sub ApplyHints(ByVal hints As MySystem.Hints)
            For Each myCell As Cell In m_cells
                myCell.SolutionLabel.IsHint = (hints IsNot Nothing AndAlso hints.Contains(myCell.Index))
            Next
        End Sub
#End Region

#Region "Format"
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            Me.Left = left + m_leftAdjustment
            For Each myCell As Cell In m_cells
                myCell.SetLocationLeft(Me.Left + myCell.ColumnIndex * m_cellWidth)
            Next
        End Sub

        ''' <summary>
        ''' Each pair of rows is two row heights high, with half a row between pairs.
        ''' </summary>
        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
            For Each myCell As Cell In m_cells
                myCell.SetLocationTop(Me.Top + myCell.RowIndex * (2 * m_rowHeight + m_pairGap), m_rowHeight)
            Next
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left += leftAdjustment
            For Each myCell As Cell In m_cells
                myCell.SolutionLabel.Left += leftAdjustment
                myCell.CodeLabel.Left += leftAdjustment
            Next
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top += topAdjustment
            For Each myCell As Cell In m_cells
                myCell.SolutionLabel.Top += topAdjustment
                myCell.CodeLabel.Top += topAdjustment
            Next
        End Sub
#End Region

#Region "Output"
        ''' <summary>
        ''' Lines first, then the text, so no line covers a letter.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            For Each myCell As Cell In m_cells
                myCell.SolutionLabel.DrawBorders(graphics, offsetLeft, offsetTop, zoom)
                myCell.CodeLabel.DrawBorders(graphics, offsetLeft, offsetTop, zoom)
            Next
            For Each myCell As Cell In m_cells
                myCell.SolutionLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
                myCell.CodeLabel.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Next
        End Sub
#End Region

#Region "Clone"
        Public Overrides Function Clone() As Object
            Dim myTable As DecodingTable = CType(Me.MemberwiseClone, DecodingTable)
            myTable.m_cells = CType(m_cells.Clone, TCollection(Of Cell))
            Return myTable
        End Function
#End Region

        ''' <summary>
        ''' One decoder entry: its solution label above its code label.
        ''' </summary>
        Friend Class Cell
            Implements ICloneable

            Public Property Index As Integer
            Public Property RowIndex As Integer
            Public Property ColumnIndex As Integer
            Public Property SolutionLabel As New XLabel
            Public Property CodeLabel As New XLabel

            Public Sub SetLocationLeft(ByVal left As Integer)
                SolutionLabel.Left = left
                CodeLabel.Left = left
            End Sub

            Public Sub SetLocationTop(ByVal top As Integer, ByVal rowHeight As Integer)
                SolutionLabel.Top = top
                CodeLabel.Top = top + rowHeight
            End Sub

            Public Function Clone() As Object Implements ICloneable.Clone
                Dim myCell As Cell = CType(Me.MemberwiseClone, Cell)
                myCell.SolutionLabel = CType(SolutionLabel.Clone, XLabel)
                myCell.SolutionLabel.Borders = CType(SolutionLabel.Borders.Clone, Borders)
                myCell.CodeLabel = CType(CodeLabel.Clone, XLabel)
                myCell.CodeLabel.Borders = CType(CodeLabel.Borders.Clone, Borders)
                Return myCell
            End Function
        End Class

    End Class
End Namespace
