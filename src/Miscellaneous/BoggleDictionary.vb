' Lets BoggleDictionary be walked with For Each by flattening each collection held in DictTable's
' values into one lazily produced sequence of strings.
Namespace Miscellaneous

    Partial Public Class BoggleDictionary
        Implements IEnumerable(Of String)

        Public Iterator Function GetEnumerator() As IEnumerator(Of String) Implements Global.System.Collections.Generic.IEnumerable(Of String).GetEnumerator
            For Each item In DictTable.Values
                For Each item2 In item
                    Yield item2
                Next
            Next
        End Function

        ''' <summary>
        ''' The non-generic enumerator repeats the same two-level walk, so both interfaces yield
        ''' identical sequences in the same order.
        ''' </summary>
        Private Iterator Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            For Each item In DictTable.Values
                For Each item2 In item
                    Yield item2
                Next
            Next
        End Function
    End Class

End Namespace
