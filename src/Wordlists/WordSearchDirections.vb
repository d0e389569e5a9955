' Holds eight on/off flags, one per compass direction, that say which directions words may be
' placed in. A new instance has only West-to-East and North-to-South switched on. GetProperties
' shows each flag as a checkbox row in a SmartPropertyGrid, binding each row to this instance by
' property name. WriteProperties and ReadProperties pass the instance to XmlUtilities under the
' element name "SearchDirections" to save and restore the flags, and both do nothing when handed
' Nothing.
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Enumerations

Namespace Wordlists
Public Class WordSearchDirections

    ''' <summary>
    ''' Starts True, as does the North-to-South field. Those two are the only directions a freshly
    ''' created instance allows.
    ''' </summary>
    Private _searchWestToEast As Boolean = True
    ''' <summary>
    ''' Browsable(True) keeps the property visible to property-browsing code. The display attribute
    ''' pairs the Boolean with the strings "False" and "True" for every value.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs("*", "[False, True]")> _
    Public Property SearchWestToEast() As Boolean
        Get
            Return _searchWestToEast
        End Get
        Set(ByVal value As Boolean)
            _searchWestToEast = value
        End Set
    End Property

    ''' <summary>
    ''' Has no initializer, so it starts False, as do the other five diagonal and reverse-direction
    ''' fields.
    ''' </summary>
    Private _searchNorthwestToSoutheast As Boolean
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs("*", "[False, True]")> _
    Public Property SearchNorthwestToSoutheast() As Boolean
        Get
            Return _searchNorthwestToSoutheast
        End Get
        Set(ByVal value As Boolean)
            _searchNorthwestToSoutheast = value
        End Set
    End Property

    Private _searchNorthToSouth As Boolean = True
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs("*", "[False, True]")> _
    Public Property SearchNorthToSouth() As Boolean
        Get
            Return _searchNorthToSouth
        End Get
        Set(ByVal value As Boolean)
            _searchNorthToSouth = value
        End Set
    End Property

    Private _searchNortheastToSouthwest As Boolean
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs("*", "[False, True]")> _
    Public Property SearchNortheastToSouthwest() As Boolean
        Get
            Return _searchNortheastToSouthwest
        End Get
        Set(ByVal value As Boolean)
            _searchNortheastToSouthwest = value
        End Set
    End Property

    Private _searchEastToWest As Boolean
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs("*", "[False, True]")> _
    Public Property SearchEastToWest() As Boolean
        Get
            Return _searchEastToWest
        End Get
        Set(ByVal value As Boolean)
            _searchEastToWest = value
        End Set
    End Property

    Private _searchSoutheastToNorthwest As Boolean
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs("*", "[False, True]")> _
    Public Property SearchSoutheastToNorthwest() As Boolean
        Get
            Return _searchSoutheastToNorthwest
        End Get
        Set(ByVal value As Boolean)
            _searchSoutheastToNorthwest = value
        End Set
    End Property

    Private _searchSouthToNorth As Boolean
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs("*", "[False, True]")> _
    Public Property SearchSouthToNorth() As Boolean
        Get
            Return _searchSouthToNorth
        End Get
        Set(ByVal value As Boolean)
            _searchSouthToNorth = value
        End Set
    End Property

    Private _searchSouthwestToNortheast As Boolean
    <System.ComponentModel.Browsable(True)> _
    <PropertyValueDisplayedAs("*", "[False, True]")> _
    Public Property SearchSouthwestToNortheast() As Boolean
        Get
            Return _searchSouthwestToNortheast
        End Get
        Set(ByVal value As Boolean)
            _searchSouthwestToNortheast = value
        End Set
    End Property

    ''' <summary>
    ''' Adds a "Search Directions" sub-category under the category the caller passes in, then
    ''' appends eight rows in a fixed order. Each row goes through the same five steps: bind,
    ''' checkbox feel, checkbox look, image index and tag, then help text. To add a direction, add a
    ''' backing field and property and repeat that block here.
    ''' </summary>
    Friend Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, ByVal categoryEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator)
        ' Both enumerators start as Nothing and are assigned by the grid's Append calls below.
        Dim subCategoryEnum As PropertyEnumerator = Nothing
        Dim propEnum As PropertyEnumerator = Nothing

        ' Every row below is appended to this sub-category rather than to categoryEnum directly,
        ' so the eight flags appear grouped beneath it.
        subCategoryEnum = propGrid.AppendSubCategory(categoryEnum, 1, "Search Directions")

        ' The row is bound to this instance through the string "SearchWestToEast". Because the
        ' grid finds the property by that string, renaming the property without changing the
        ' string breaks the binding. The same applies to the other seven rows.
        propEnum = propGrid.AppendProperty(subCategoryEnum, 2, "W to E", Me, "SearchWestToEast", "")
        ' Feel and look are set as a pair. The registered "checkbox" feel handles editing, while
        ' the PropertyCheckboxLook draws the value, so the row appears and behaves as a checkbox.
        propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        ' Image indexes run from 2 to 9 in the same order as the rows. Reordering the rows without
        ' renumbering changes which image each direction shows.
        propEnum.Property.ImageIndex = 2
        ' Each of the eight rows carries the same ActivityGenerate tag, so any code that filters
        ' rows by tag treats them alike.
        propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        ' This text is shown as the row's description in the grid.
        propEnum.Property.Comment = "Indicates whether words are placed in a West to East direction."

        propEnum = propGrid.AppendProperty(subCategoryEnum, 2, "NW to SE", Me, "SearchNorthwestToSoutheast", "")
        propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        propEnum.Property.ImageIndex = 3
        propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        propEnum.Property.Comment = "Indicates whether words are placed in a Northwest to Southeast direction."

        propEnum = propGrid.AppendProperty(subCategoryEnum, 2, "N to S", Me, "SearchNorthToSouth", "")
        propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        propEnum.Property.ImageIndex = 4
        propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        propEnum.Property.Comment = "Indicates whether words are placed in a North to South direction."

        propEnum = propGrid.AppendProperty(subCategoryEnum, 2, "NE to SW", Me, "SearchNortheastToSouthwest", "")
        propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        propEnum.Property.ImageIndex = 5
        propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        propEnum.Property.Comment = "Indicates whether words are placed in a Northeast to Southwest direction."

        propEnum = propGrid.AppendProperty(subCategoryEnum, 2, "E to W", Me, "SearchEastToWest", "")
        propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        propEnum.Property.ImageIndex = 6
        propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        propEnum.Property.Comment = "Indicates whether words are placed in an East to West direction."

        propEnum = propGrid.AppendProperty(subCategoryEnum, 2, "SE to NW", Me, "SearchSoutheastToNorthwest", "")
        propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        propEnum.Property.ImageIndex = 7
        propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        propEnum.Property.Comment = "Indicates whether words are placed in a Southeast to Northwest direction."

        propEnum = propGrid.AppendProperty(subCategoryEnum, 2, "S to N", Me, "SearchSouthToNorth", "")
        propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        propEnum.Property.ImageIndex = 8
        propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        propEnum.Property.Comment = "Indicates whether words are placed in a South to North direction."

        propEnum = propGrid.AppendProperty(subCategoryEnum, 2, "SW to NE", Me, "SearchSouthwestToNortheast", "")
        propEnum.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        propEnum.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
        propEnum.Property.ImageIndex = 9
        propEnum.Property.Tag = PropertyTagEnumeration.ActivityGenerate
        propEnum.Property.Comment = "Indicates whether words are placed in a Southwest to Northeast direction."

    End Sub

    ''' <summary>
    ''' When the writer is not Nothing, returns whatever XmlUtilities.WriteProperties returns, which
    ''' lets callers chain further writes. When it is Nothing, returns Nothing and writes nothing.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If Not writer Is Nothing Then
            ' "SearchDirections" must match the name used in ReadProperties, or saved settings
            ' cannot be read back.
            writer = XmlUtilities.WriteProperties(writer, Me, "SearchDirections")
        End If

        Return writer
    End Function

    ''' <summary>
    ''' Restores the flags from the nodes the iterator points at, using the same "SearchDirections"
    ''' name the writer uses. Flags that are not restored keep their current values, defaults
    ''' included.
    ''' </summary>
    Public Sub ReadProperties(ByVal myIterator As XPathNodeIterator)
        ' A Nothing iterator is skipped quietly, leaving every flag as it was instead of raising
        ' an error.
        If Not myIterator Is Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me, "SearchDirections")
        End If
    End Sub

End Class
End Namespace
