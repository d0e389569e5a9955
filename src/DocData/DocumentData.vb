' Holds a document's sections, selected object, properties and active data section index. Clone
' copies the object, then replaces each shared reference with a clone of its own, and Close
' empties the sections and drops the selection and properties.
Namespace DocData
Public Class DocumentData
    Implements ICloneable

    Private _activeDataSectionIndex As Integer
    Public Property ActiveDataSectionIndex() As Integer
        Get
            Return _activeDataSectionIndex
        End Get
        Set(ByVal value As Integer)
            _activeDataSectionIndex = value
        End Set
    End Property

    Private _selectedObject As DocObject
    Public Property SelectedObject() As DocObject
        Get
            Return _selectedObject
        End Get
        Set(ByVal value As DocObject)
            _selectedObject = value
        End Set
    End Property

    Private _sections As New SectionCollection
    Public ReadOnly Property Sections() As SectionCollection
        Get
            Return _sections
        End Get
    End Property

    Private _properties As New MyDocumentProperties
    Public Property Properties() As MyDocumentProperties
        Get
            Return _properties
        End Get
        Set(ByVal value As MyDocumentProperties)
            _properties = value
        End Set
    End Property

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' MemberwiseClone copies the index by value but shares every reference, so the steps below
        ' swap in clones; otherwise the copy would alter the original's sections.
        Dim dd As DocumentData = MemberwiseClone()
        If SelectedObject IsNot Nothing Then
            dd.SelectedObject = SelectedObject.Clone
        End If
        ' Unlike SelectedObject, Properties is not checked for Nothing, so Properties must be set
        ' before Clone is called.
        dd.Properties = Properties.Clone

        Dim sc As New SectionCollection
        For Each s As Section In Sections
            sc.Add(s.Clone)
        Next
        ' Sections is read-only, so the new collection goes straight into the private field.
        dd._sections = sc
        Return dd
    End Function

    Public Sub Close()
        Sections.Clear()
        SelectedObject = Nothing
        ' After Close, Properties is Nothing until it is set again.
        Properties = Nothing
    End Sub
End Class
End Namespace
