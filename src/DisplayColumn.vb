''' <summary>
''' Describes one column of display elements in a section: its size, left edge and background color,
''' plus a current top and left position that callers set while placing elements.
''' </summary>
Public Class DisplayColumn
#Region "Properties"
    Public ReadOnly Property Elements As New MyCollections.TCollection(Of DisplayElement)
    Public Property SectionIndex As Integer
    Public Property Width As Integer
    Public Property Height As Integer
    Public Property Left As Integer

    Public Property CurrentTop As Integer
    Public Property CurrentLeft As Integer

    Public Property BackgroundColor As Color = Color.White
#End Region

End Class
