''' <summary>
''' Top of the display layout: an ordered collection of display sections, which starts empty.
''' </summary>
Public Class DocumentDisplay
#Region "Properties"
    Public ReadOnly Property Sections As New MyCollections.TCollection(Of DisplaySection)
#End Region
End Class
