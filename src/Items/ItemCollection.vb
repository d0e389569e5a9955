Namespace Items

    ''' <summary>
    ''' The items of a display stack, a page part or a built block. Height is the height the
    ''' builder gives the block (it adds to it as it stacks items); it is not worked out from the
    ''' items.
    ''' </summary>
    Public Class ItemCollection
        Inherits MyCollections.TCollection(Of Item)
        Implements ICloneable

        Public Property Height() As Integer

        ''' <summary>A copy with a clone of every item and the same Height.</summary>
        Public Shadows Function Clone() As Object Implements ICloneable.Clone
            Dim copy As New ItemCollection
            copy.Height = Height
            For Each myItem As Item In Me
                If myItem Is Nothing Then
                    copy.Add(Nothing)
                Else
                    copy.Add(CType(myItem.Clone(), Item))
                End If
            Next
            Return copy
        End Function

    End Class

End Namespace
