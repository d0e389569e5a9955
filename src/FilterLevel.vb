''' <summary>A word list level the word list editor can filter by, and whether it is chosen.</summary>
Public Class FilterLevel
    Implements ICloneable

    Public Property Value() As String = String.Empty
    Public Property Selected() As Boolean

    Public Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function

End Class

''' <summary>A word list classification the word list editor can filter by, and whether it is chosen.</summary>
Public Class FilterClassification
    Implements ICloneable

    Public Property Value() As String = String.Empty
    Public Property Selected() As Boolean

    Public Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function

End Class
