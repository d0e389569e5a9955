Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace MySystem

    ''' <summary>
    ''' The decoder positions whose solution letter is printed on the worksheet as a hint. A
    ''' position is an index into the decoder list; the list is saved as a comma-separated string.
    ''' </summary>
    Public Class Hints
        Implements ICloneable

        Private m_items As New TCollection(Of Integer)

        ''' <summary>
        ''' The chosen decoder positions, in the order they were picked.
        ''' </summary>
        Public ReadOnly Property Items() As TCollection(Of Integer)
            Get
                Return m_items
            End Get
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Picks as many different positions out of count as level asks for (None gives no hint,
        ''' One to Six give one to six). A decoder with fewer entries than that gives them all.
        ''' </summary>
        Public Sub GetDecoderHints(ByVal count As Integer, ByVal level As DecoderHintsEnumeration)
            m_items.Clear()
            Dim hintCount As Integer = CInt(level)
            If hintCount > count Then hintCount = count
            If hintCount <= 0 Then Exit Sub

            ' A shuffle of 0 to count - 1; its first hintCount values are the hint positions.
            Dim positions As TCollection(Of Integer) = Utilities.GetRandomizedIntegers(count)
            For i As Integer = 0 To hintCount - 1
                m_items.Add(positions(i))
            Next
        End Sub

        ''' <summary>
        ''' True when the decoder entry at index is a hint.
        ''' </summary>
        Public Function Contains(ByVal index As Integer) As Boolean
            Return m_items.Contains(index)
        End Function

        ''' <summary>
        ''' The positions as "3,17,9"; an empty string when there is no hint.
        ''' </summary>
        Public Function AcquireItemsAsString() As String
            Dim text As String = String.Empty
            For i As Integer = 0 To m_items.Count - 1
                If i <> 0 Then text &= ","
                text &= m_items(i).ToString(Globalization.CultureInfo.InvariantCulture)
            Next
            Return text
        End Function

        ''' <summary>
        ''' Replaces the positions with those in a string written by AcquireItemsAsString. Entries
        ''' that are not whole numbers are skipped.
        ''' </summary>
        Public Sub LoadItemsFromString(ByVal text As String)
            m_items.Clear()
            If text Is Nothing Then Exit Sub
            Dim position As Integer
            For Each entry As String In text.Split(","c)
                If Integer.TryParse(entry.Trim, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, position) Then
                    m_items.Add(position)
                End If
            Next
        End Sub

        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim myHints As Hints = CType(Me.MemberwiseClone, Hints)
            myHints.m_items = New TCollection(Of Integer)
            For Each position As Integer In m_items
                myHints.m_items.Add(position)
            Next
            Return myHints
        End Function

    End Class

End Namespace
