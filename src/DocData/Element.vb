Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.VocabularyWF5.Structures

Namespace DocData
    ''' <summary>
    ''' One block of a section: a design element (title, picture, line ...) or an activity. The
    ''' element is laid out by AddToDisplayColumn, edited through the property grid and its edit
    ''' buttons, and saved with WriteElement/ReadElement (document) and WriteOptions/ReadOptions
    ''' (saved defaults).
    ''' </summary>
    Public MustInherit Class Element
        Inherits DocObject

#Region " Properties "

        Private _elementName As String = String.Empty
        ''' <summary>
        ''' XML element name of the element in a document and, for activities, the class name
        ''' below the root namespace ("Wordlists.Lined").
        ''' </summary>
        <Browsable(False)> _
        Public Property ElementName() As String
            Get
                Return _elementName
            End Get
            Set(ByVal value As String)
                _elementName = value
            End Set
        End Property

        Private _name As String = String.Empty
        ''' <summary>
        ''' Display name ("Lined", "Divider Line"); element keys are made from it.
        ''' </summary>
        <Browsable(False)> _
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        Private _elementType As ElementTypeEnumeration
        <Browsable(False)> _
        Public Property ElementType() As ElementTypeEnumeration
            Get
                Return _elementType
            End Get
            Set(ByVal value As ElementTypeEnumeration)
                _elementType = value
            End Set
        End Property

        Private _activityType As ActivityTypeEnumeration
        ''' <summary>
        ''' Kind of activity; only meaningful when ElementType is Activity.
        ''' </summary>
        <Browsable(False)> _
        Public Property ActivityType() As ActivityTypeEnumeration
            Get
                Return _activityType
            End Get
            Set(ByVal value As ActivityTypeEnumeration)
                _activityType = value
            End Set
        End Property

        Private _numbering As NumberingProperties
        ''' <summary>
        ''' The document numbering as this element uses it (font, color, direction). Never
        ''' Nothing: a new element starts with a copy of the application numbering, and the
        ''' document replaces it with its own when the element is added or read.
        ''' </summary>
        <Browsable(False)> _
        Public Property Numbering() As NumberingProperties
            Get
                Return _numbering
            End Get
            Set(ByVal value As NumberingProperties)
                _numbering = value
            End Set
        End Property

        Private _assignedColumnIndex As Integer
        ''' <summary>
        ''' Column of a multi-column section the element is placed in; 0 in a one-column section.
        ''' </summary>
        <Browsable(False)> _
        Public Property AssignedColumnIndex() As Integer
            Get
                Return _assignedColumnIndex
            End Get
            Set(ByVal value As Integer)
                _assignedColumnIndex = value
            End Set
        End Property

        Private _sectionIndex As Integer
        ''' <summary>
        ''' Index of the section that holds the element; kept by the section's element
        ''' collection.
        ''' </summary>
        <Browsable(False)> _
        Public Property SectionIndex() As Integer
            Get
                Return _sectionIndex
            End Get
            Set(ByVal value As Integer)
                _sectionIndex = value
            End Set
        End Property

        Private _isDesignGroup As Boolean
        ''' <summary>
        ''' Set while the element is read as part of a design group.
        ''' </summary>
        <Browsable(False)> _
        Public Property IsDesignGroup() As Boolean
            Get
                Return _isDesignGroup
            End Get
            Set(ByVal value As Boolean)
                _isDesignGroup = value
            End Set
        End Property

        Private _isTemplate As Boolean
        ''' <summary>
        ''' Set while the element is read from a template.
        ''' </summary>
        <Browsable(False)> _
        Public Property IsTemplate() As Boolean
            Get
                Return _isTemplate
            End Get
            Set(ByVal value As Boolean)
                _isTemplate = value
            End Set
        End Property

#End Region

#Region " Constructors "

        Protected Sub New()
            ObjectType = ObjectTypeEnumeration.Element
            Dim defaultNumbering As NumberingProperties = FormWorkspace.AppSettings.Numbering
            If defaultNumbering IsNot Nothing Then
                Numbering = DirectCast(defaultNumbering.Clone, NumberingProperties)
            Else
                Numbering = New NumberingProperties
            End If
            If Numbering.MyFont Is Nothing Then
                Numbering.MyFont = CType(FormWorkspace.AppSettings.DefaultActivitiesFont.Clone, Font)
            End If
        End Sub

#End Region

#Region " Layout "

        ''' <summary>
        ''' Appends one DisplayElement holding the element's items to the column and adds its
        ''' height to the column's height. The base adds nothing.
        ''' </summary>
        Friend Overridable Sub AddToDisplayColumn(ByVal column As DisplayColumn)
        End Sub

        ''' <summary>
        ''' Brings the element's items up to date with its current options before a layout.
        ''' </summary>
        Public Overridable Sub Refresh()
        End Sub

        ''' <summary>
        ''' Rebuilds what is not saved with the element after it has been read from a document.
        ''' </summary>
        Public Overridable Sub SetupAfterOpen()
        End Sub

        ''' <summary>
        ''' Makes new content. Design elements have nothing to generate.
        ''' </summary>
        Public Overridable Sub ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' Rebuilds the content from the current data without choosing new data.
        ''' </summary>
        Public Overridable Sub ExerciseSetUpdate()
            Refresh()
        End Sub

#End Region

#Region " Global Format Changes "

        ''' <summary>
        ''' Applies a font chosen for the whole document to the parts named in applyChangeTo. The
        ''' base changes the element's numbering font.
        ''' </summary>
        Public Overridable Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)
            If applyChangeTo.Numbering AndAlso newFont IsNot Nothing Then
                Numbering.MyFont = newFont
            End If
        End Sub

        ''' <summary>
        ''' Applies a color chosen for the whole document to the parts named in applyChangeTo. The
        ''' base changes the element's numbering color.
        ''' </summary>
        Public Overridable Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)
            If applyChangeTo.Numbering AndAlso newColor <> Color.Empty Then
                Numbering.MyColor = newColor
            End If
        End Sub

        ''' <summary>
        ''' Answer lines belong to activities; an element without them ignores the change.
        ''' </summary>
        Public Overridable Sub ApplyAnswerLineChange(ByVal visible As Boolean, ByVal lineColor As Color, ByVal lineWidth As Integer, ByVal lineStyle As DashStyle)
        End Sub

        ''' <summary>
        ''' Answer key colors belong to activities; an element without them ignores the change.
        ''' </summary>
        Public Overridable Sub ApplyGlobalKeyColorChange(ByVal newColor As Color)
        End Sub

#End Region

#Region " Editing "

        ''' <summary>
        ''' Handles an edit button of the grid. Returns True when something changed. The base
        ''' opens the element's main editor for ButtonEditElement1/2.
        ''' </summary>
        Public Overridable Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
            Select Case propertyId
                Case PropertyIdEnumeration.ButtonEditElement1
                    Return EditElement1()
                Case PropertyIdEnumeration.ButtonEditElement2
                    Return EditElement2()
                Case PropertyIdEnumeration.ButtonEditBadWords
                    Return EditBadWords()
                Case PropertyIdEnumeration.ButtonEditBadWordsWordBank
                    Return EditBadWordsWordBank()
            End Select
            Return False
        End Function

        ''' <summary>
        ''' Edits the element after a double click on one of its items on the page.
        ''' </summary>
        Public Overridable Function EditItem(ByVal item As Items.Item) As Boolean
            If item Is Nothing Then Return False
            Return item.Edit()
        End Function

        ''' <summary>
        ''' Main editor of the element (picture, text, epigraph ...). The base has none.
        ''' </summary>
        Public Overridable Function EditElement1() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Second editor of the element. The base has none.
        ''' </summary>
        Public Overridable Function EditElement2() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Bad word filter of the element. The base has none.
        ''' </summary>
        Public Overridable Function EditBadWords() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Bad word filter of the element's word bank. The base has none.
        ''' </summary>
        Public Overridable Function EditBadWordsWordBank() As Boolean
            Return False
        End Function

#End Region

#Region " Cloning "

        ''' <summary>
        ''' Completes a memberwise copy of an element: the copy gets its own numbering settings and
        ''' grid expansion. Subclasses call it on their copy after replacing their own members.
        ''' </summary>
        Public Shared Function CloneBase(ByVal clonedElement As Element) As Element
            If clonedElement Is Nothing Then Return Nothing
            If clonedElement.Numbering IsNot Nothing Then
                clonedElement.Numbering = DirectCast(clonedElement.Numbering.Clone, NumberingProperties)
            End If
            If clonedElement.ElementPropertyExpansion IsNot Nothing Then
                clonedElement.ElementPropertyExpansion = DirectCast(clonedElement.ElementPropertyExpansion.Clone, PropertyExpansion)
            End If
            Return clonedElement
        End Function

        Public Overrides Function Clone() As Object
            Return CloneBase(DirectCast(MemberwiseClone(), Element))
        End Function

#End Region

    End Class
End Namespace
