' Keeps UDocument objects in insertion order, refusing null on Add and finding a document by its
' Long Id.
Namespace MyCollections
    Public Class DocumentCollection
        Inherits ObjectModel.Collection(Of UDocument)

#Region " Public Methods "

        ''' <summary>
        ''' Adds the document to the collection.
        ''' </summary>
        ''' <param name="item"></param>
        ''' <remarks></remarks>
        Public Shadows Sub Add(ByVal item As UDocument)
            ' Shadows hides rather than overrides, so an Add made through a base-type reference
            ' skips this check.
            If item Is Nothing Then Throw New ArgumentNullException("item")
            MyBase.Add(item)
        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Scans in order, so with duplicate Ids the first match wins; Nothing means no match. An
        ''' Integer argument selects the base positional indexer instead.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal id As Long) As UDocument
            Get
                For Each doc As UDocument In Me
                    If doc.Id = id Then Return doc
                Next
                Return Nothing
            End Get
        End Property

#End Region
    End Class
End Namespace
