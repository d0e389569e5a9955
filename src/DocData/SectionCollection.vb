Namespace DocData
    ''' <summary>
    ''' The sections of a document. Every insert, removal or replacement renumbers the sections, so
    ''' a section's Index always equals its position, and its elements learn the new section
    ''' index.
    ''' </summary>
    Public Class SectionCollection
        Inherits MyCollections.TCollection(Of Section)

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Section)
            MyBase.InsertItem(index, item)
            Renumber()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            Renumber()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As Section)
            MyBase.SetItem(index, item)
            Renumber()
        End Sub

        Private Sub Renumber()
            For i As Integer = 0 To Count - 1
                Dim section As Section = Me(i)
                If section IsNot Nothing Then
                    section.Index = i
                    section.DataElements.SetSectionIndex(i)
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' The elements of one section. Every insert, removal or replacement renumbers the elements,
    ''' so an element's Index always equals its position; each element also gets the index of the
    ''' owning section.
    ''' </summary>
    Public Class ElementCollection
        Inherits MyCollections.TCollection(Of Element)

        Private ReadOnly m_owner As Section

        Friend Sub New(ByVal owner As Section)
            m_owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Element)
            MyBase.InsertItem(index, item)
            Renumber()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            Renumber()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As Element)
            MyBase.SetItem(index, item)
            Renumber()
        End Sub

        Friend Sub SetSectionIndex(ByVal sectionIndex As Integer)
            For Each dataElement As Element In Me
                If dataElement IsNot Nothing Then dataElement.SectionIndex = sectionIndex
            Next
        End Sub

        Private Sub Renumber()
            Dim sectionIndex As Integer = If(m_owner Is Nothing, 0, m_owner.Index)
            For i As Integer = 0 To Count - 1
                Dim dataElement As Element = Me(i)
                If dataElement IsNot Nothing Then
                    dataElement.Index = i
                    dataElement.SectionIndex = sectionIndex
                End If
            Next
        End Sub
    End Class
End Namespace
