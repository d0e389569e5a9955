Namespace Components

    ''' <summary>
    ''' The labels of an item, each reachable by position and by its key. Add with a key sets the
    ''' label's Key; the first label with a key is the one Item(key) returns.
    ''' </summary>
    Public Class XLabelCollection
        Inherits MyCollections.TCollection(Of XLabel)
        Implements ICloneable

        Public Overloads Sub Add(ByVal label As XLabel, ByVal key As String)
            If label IsNot Nothing Then label.Key = key
            MyBase.Add(label)
        End Sub

        ''' <summary>The label with the key (case ignored), or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal key As String) As XLabel
            Get
                For Each label As XLabel In Me
                    If label IsNot Nothing AndAlso String.Equals(label.Key, key, StringComparison.OrdinalIgnoreCase) Then Return label
                Next
                Return Nothing
            End Get
        End Property

        Public Function ContainsKey(ByVal key As String) As Boolean
            Return Item(key) IsNot Nothing
        End Function

        ''' <summary>A copy with a clone of every label, keys included.</summary>
        Public Shadows Function Clone() As Object Implements ICloneable.Clone
            Dim copy As New XLabelCollection
            For Each label As XLabel In Me
                If label Is Nothing Then
                    copy.Add(Nothing)
                Else
                    copy.Add(CType(label.Clone(), XLabel))
                End If
            Next
            Return copy
        End Function

    End Class

    ''' <summary>The lines of an item, by position and by key, as XLabelCollection holds labels.</summary>
    Public Class XLineCollection
        Inherits MyCollections.TCollection(Of XLine)
        Implements ICloneable

        Public Overloads Sub Add(ByVal line As XLine, ByVal key As String)
            If line IsNot Nothing Then line.Key = key
            MyBase.Add(line)
        End Sub

        ''' <summary>The line with the key (case ignored), or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal key As String) As XLine
            Get
                For Each line As XLine In Me
                    If line IsNot Nothing AndAlso String.Equals(line.Key, key, StringComparison.OrdinalIgnoreCase) Then Return line
                Next
                Return Nothing
            End Get
        End Property

        Public Function ContainsKey(ByVal key As String) As Boolean
            Return Item(key) IsNot Nothing
        End Function

        ''' <summary>A copy with a clone of every line, keys included.</summary>
        Public Shadows Function Clone() As Object Implements ICloneable.Clone
            Dim copy As New XLineCollection
            For Each line As XLine In Me
                If line Is Nothing Then
                    copy.Add(Nothing)
                Else
                    copy.Add(CType(line.Clone(), XLine))
                End If
            Next
            Return copy
        End Function

    End Class

End Namespace
