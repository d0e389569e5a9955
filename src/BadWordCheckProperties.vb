' Holds the settings of a bad-word check, namely whether it is active and a filter value, and
' exposes them to a SmartPropertyGrid and to XML. One of the two GetProperties overloads builds
' the grid rows, either under a new root category or under a category the caller supplies. In both
' cases each row is bound by name to Active or BadWordEditor on this instance. WriteProperties and
' ReadProperties store and load the object under one shared key, so values written by one are
' found by the other.
Imports System.Xml
Imports VisualHint.SmartPropertyGrid

Public Class BadWordCheckProperties
    Public Sub New()
        MyBase.new()
        ' Active starts True, so a fresh instance shows a checked box in the grid.
        _Active = True
    End Sub

    <System.ComponentModel.Browsable(True)> _
<PropertyValueDisplayedAsAttribute("", _
 "If Active checkbox is not checked, the validation triggered " & _
 "with the Validate button is skipped.")> _
    Property Active() As Boolean

    ''' <summary>
    ''' The converter applies to the Filter row bound to this property, which GetProperties shows
    ''' with an edit button rather than as free text.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(ZallaLor.VocabularyWF5.Properties.TypeConverters.ConverterGeneric))> _
    Public Property BadWordEditor() As String
        Get
            Return _badWordEditor
        End Get
        Set(ByVal Value As String)
            Value = String.Empty
            _badWordEditor = Value
        End Set
    End Property
    Private _badWordEditor As String = String.Empty

    Friend Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        ' The root category takes id 1 and the Active row id 2; the Category tag marks this row as
        ' a category rather than a property.
        Dim myPropEnum As PropertyEnumerator = propGrid.AppendRootCategory(1, "Bad Word Filter")
        Dim myProp As PropertyEnumerator = Nothing

        myPropEnum.Property.Tag = Enumerations.PropertyTagEnumeration.Category
        '
        ' ACTIVE
        '
        myProp = propGrid.AppendProperty(myPropEnum, 2, "Active", Me, "Active", "")
        ' Select the feel and look of the property item:
        ' checkbox feel and checkbox look.
        myProp.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        myProp.Property.Value.Look = New PropertyCheckboxLook
        ' Both rows carry the DocumentRefresh tag, so changes to either are marked the same way.
        myProp.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
        myProp.Property.Comment = "Determine whether the activity is checked for inappropriate words."
        '
        'FILTER
        '
        myProp = propGrid.AppendProperty(myPropEnum, Enumerations.PropertyIdEnumeration.ButtonEditBadWords, "Filter", Me, "BadWordEditor", "")
        myProp.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
        myProp.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
        myProp.Property.Comment = "Specify the list of bad words to filter. Press the ellipsis button to open the filter."
    End Sub

    ''' <summary>
    ''' Builds the same two rows as the root overload, but nested in a sub-category under
    ''' categoryEnum. The Filter row here gets ButtonEditBadWordsWordBank instead of
    ''' ButtonEditBadWords, so the row id is what tells the two placements apart.
    ''' </summary>
    Friend Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid, ByVal categoryEnum As PropertyEnumerator)
        Dim myPropSub As PropertyEnumerator = Nothing
        Dim myProp As PropertyEnumerator = Nothing

        ' Append a sub-category which holds the
        ' bad word filter properties.
        myPropSub = propGrid.AppendSubCategory(categoryEnum, 1, "Bad Word Filter")
        '
        'Active
        '
        myProp = propGrid.AppendProperty(myPropSub, 2, "Active", Me, "Active", "")
        ' Select the feel and look of the property item:
        ' checkbox feel and checkbox look.
        myProp.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
        myProp.Property.Value.Look = New PropertyCheckboxLook
        myProp.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
        myProp.Property.Comment = "Determine whether the jumbled word bank is checked for inappropriate words."
        '
        'Filter
        '
        myProp = propGrid.AppendProperty(myPropSub, Enumerations.PropertyIdEnumeration.ButtonEditBadWordsWordBank, "Filter", Me, "BadWordEditor", "")
        myProp.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
        myProp.Property.Tag = Enumerations.PropertyTagEnumeration.DocumentRefresh
        myProp.Property.Comment = "Specify the list of bad words to filter. Press the ellipsis button to open the filter."
    End Sub

    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        ' A Nothing writer comes back as Nothing with nothing written; otherwise the writer
        ' returned by the helper replaces the argument.
        If Not writer Is Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "MyActivity.BadWordCheck")
        End If

        Return writer
    End Function

    Public Sub ReadProperties(ByVal myIterator As XPath.XPathNodeIterator)
        If Not myIterator Is Nothing Then
            ' The key must match the one used in WriteProperties for saved values to be read back
            ' into this instance.
            XmlUtilities.ReadProperties(myIterator, Me, "MyActivity.BadWordCheck")
        End If
    End Sub

End Class
