Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Components

Namespace Wordlists
    Public Class FrameworkRow
        Implements ICloneable
        ''' <summary>
        ''' The cells in this row
        ''' </summary>
        Private _cells As New TCollection(Of FrameworkCell)
        Public ReadOnly Property Cells() As TCollection(Of FrameworkCell)
            Get
                Return _cells
            End Get
        End Property

        ''' <summary>
        ''' The total width of the row
        ''' </summary>
        Public Property Width() As Int32

        ''' <summary>
        ''' The left offset of this row
        ''' </summary>
        Public Property Left() As Int32

        ''' <summary>
        ''' the top offset of this row
        ''' </summary>
        Public Property Top() As Int32

        ''' <summary>
        ''' The total height of the row
        ''' </summary>
        Public Property Height() As Int32

        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' MemberwiseClone copies the reference to _cells, so the clone would share this row's
            ' cell collection. It is replaced with a new collection of cloned cells so that
            ' changing a cell in one row leaves the other row's cells alone.
            Dim clonedRow As FrameworkRow = Me.MemberwiseClone
            Dim realClonedCollection As New TCollection(Of FrameworkCell)
            For Each cell As FrameworkCell In Me._cells
                realClonedCollection.Add(cell.Clone)
            Next
            clonedRow._cells = realClonedCollection
            Return clonedRow
        End Function

    End Class

    ''' <summary>
    ''' One cell of a framework table. Index is used for cells that are not in fixed positions;
    ''' BaseIndex is used when frameworks are joined.
    ''' </summary>
    Public Class FrameworkCell
        Implements ICloneable
        ''' <summary>
        ''' The index of this cell (used for cells that are not in static positions)
        ''' </summary>
        Public Property Index() As Int32

        ''' <summary>
        ''' The baseindex of this cell (used for joining multiple frameworks)
        ''' </summary>
        Public Property BaseIndex() As Int32
        ''' <summary>
        ''' The labels contained in this cell
        ''' </summary>
        Private _labels As New XLabelCollection
        Public ReadOnly Property Labels() As XLabelCollection
            Get
                Return _labels
            End Get
        End Property

        ''' <summary>
        ''' The column number
        ''' </summary>
        Public Property ColumnIndex() As Int32

        ''' <summary>
        ''' The row number
        ''' </summary>
        Public Property RowIndex() As Int32

        ''' <summary>
        ''' The total width of the cell
        ''' </summary>
        Public Property Width() As Int32

        ''' <summary>
        ''' The total height of the cell
        ''' </summary>
        Public Property Height() As Int32

        ''' <summary>
        ''' The left offset of this cell
        ''' </summary>
        Public Property Left() As Int32

        ''' <summary>
        ''' the top offset of this cell
        ''' </summary>
        Public Property Top() As Int32

        Public Property Text() As String

        Public Property Font() As Drawing.Font

        Public Property Color() As Drawing.Color

        Public Property KeyColor() As Drawing.Color

        Public Property IsKey() As Boolean

        Public Property Tag() As String

        Public Property Direction() As String

        ''' <summary>
        ''' Text and Tag start as empty strings, so a new cell never holds Nothing in them. Font is
        ''' left as Nothing until it is set.
        ''' </summary>
        Public Sub New()
            Me.Text = String.Empty
            Me.Tag = String.Empty
        End Sub

        Public Sub New(ByVal columnIndex As Int32, ByVal rowIndex As Int32)
            Me.Text = String.Empty
            Me.Tag = String.Empty
            Me.ColumnIndex = columnIndex
            Me.RowIndex = rowIndex
        End Sub

        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' Font is a reference type, so MemberwiseClone leaves the clone and the original
            ' holding the same Font object. Only the labels are rebuilt from clones.
            Dim clonedCell As FrameworkCell = Me.MemberwiseClone
            Dim realLabels As New XLabelCollection
            For Each label As XLabel In Me.Labels
                realLabels.Add(label.Clone)
            Next
            clonedCell._labels = realLabels
            Return clonedCell
        End Function
    End Class



    ''' <summary>
    ''' Printable Framework grid: the crossword grid without printed numbers. CrosswordTable lays
    ''' it out, draws, saves and reads it; Labels(0) holds the word number, which only marks the
    ''' first letters for the First Letter hints and is drawn in a transparent color.
    ''' </summary>
    Public Class FrameworkTable
        Inherits CrosswordTable

        ''' <summary>
        ''' The crossword refresh with what a framework shows: no numbers, letter squares on the
        ''' background color, and the hint proportion under the crossword's name for it.
        ''' </summary>
        Friend Overloads Sub Refresh(ByVal myFont As Font, ByVal keyColor As Color, ByVal columnWidth As Integer, ByVal squareSize As Integer, ByVal textCase As TextCaseExtendedEnumeration, ByVal lineColor As Color, ByVal orphanedSquareColor As Color, ByVal backgroundColor As Color, ByVal hints As FrameworkHintsEnumeration, ByVal hintsColor As Color)
            MyBase.Refresh(myFont, keyColor, keyColor, columnWidth, squareSize, textCase, lineColor, orphanedSquareColor, backgroundColor, HintsName(hints), hintsColor, Color.Transparent, myFont, backgroundColor)
        End Sub

        ''' <summary>
        ''' An unknown value gives the crossword's default of one hint per 5 letters.
        ''' </summary>
        Private Shared Function HintsName(ByVal hints As FrameworkHintsEnumeration) As String
            Select Case hints
                Case FrameworkHintsEnumeration.None
                    Return "None"
                Case FrameworkHintsEnumeration.Five
                    Return "5%"
                Case FrameworkHintsEnumeration.Ten
                    Return "10%"
                Case FrameworkHintsEnumeration.Twenty
                    Return "20%"
                Case FrameworkHintsEnumeration.ThirtyThree
                    Return "33%"
                Case FrameworkHintsEnumeration.FirstLetter
                    Return "First Letter"
                Case Else
                    Return String.Empty
            End Select
        End Function

    End Class

End Namespace
