'-----------------------------------------
Public Class AnswerBankSolution
    Public Property FormattedValue As String
    Public Property ItemIndex As Integer
    Public Property OriginalOrderIndex As Integer

End Class

Public Class SmallImageItem : Implements ICloneable
    Public Property Index As Integer
    Public Property Active As Boolean
    Public Property MyImage As Image
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' MemberwiseClone copies the Image reference, so the copy and the original show the same
        ' Image object, and disposing it affects both.
        Dim Si As SmallImageItem = DirectCast(MemberwiseClone(), SmallImageItem)
        Return Si
    End Function
End Class

Public Class DisplayGroup : Implements System.ICloneable

    ' each display group (panel) consists of two columns of items

    Public ReadOnly Property MyItems1() As Items.ItemCollection = New Items.ItemCollection()
    Public ReadOnly Property MyItems2() As Items.ItemCollection = New Items.ItemCollection()
    '---------------------------------------------------------------
    Public Property GroupType() As Integer
    '-------------------------------
    Public Property ColumnWidth() As Integer
    '-------------------------------------------------------
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim MyGroup As DisplayGroup = DirectCast(MemberwiseClone(), DisplayGroup)
        ' MemberwiseClone alone would leave both groups sharing the same two item collections.
        ' Replacing the backing fields with clones of the collections gives the copy its own
        ' lists, while GroupType and ColumnWidth are copied by value.
        MyGroup._MyItems1 = DirectCast(MyItems1.Clone, Items.ItemCollection)
        MyGroup._MyItems2 = DirectCast(MyItems2.Clone, Items.ItemCollection)
        Return MyGroup
    End Function
    '--------------------------------------------------------
End Class
