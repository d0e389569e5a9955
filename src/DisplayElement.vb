''' <summary>
''' Places one data element on the display, found again through its section and element indexes. It
''' holds the element's display stacks, size, padding, border, background, answer-bank styling and
''' paging flags. Clone gives a copy whose stack collection is separate from the original's, while
''' every other field is copied as is.
''' </summary>
Public Class DisplayElement
    Implements ICloneable

#Region "Declarations"
    Private _dataSectionIndex As Int32
    Private _dataElementIndex As Int32
    Private _displayStacks As New MyCollections.TCollection(Of DisplayStack)
    Private _width As Int32
    Private _height As Int32
    ''' <summary>
    ''' Padding and border start as new objects, so they are never Nothing unless a caller sets them
    ''' so; the answer-bank border and padding below start as Nothing.
    ''' </summary>
    Private _padding As New Properties.Common.PaddingProperties
    Private _backgroundColor As Color = Color.White
    Private _border As New Properties.Common.BorderProperties

    Private _answerBankBackgroundColor As Color = Color.White
    ''' <summary>
    ''' Nothing until a caller assigns it, so code reading AnswerBankBorder or AnswerBankPadding
    ''' must allow for Nothing.
    ''' </summary>
    Private _answerBankBorder As Properties.Common.BorderProperties
    Private _answerBankPadding As Properties.Common.PaddingProperties
    ''' <summary>
    ''' These two flags are only stored and returned here; no code in this class acts on them.
    ''' </summary>
    Private _forceToNextPage As Boolean
    Private _keepTogether As Boolean

#End Region

#Region "Properties"
    Public Property DataSectionIndex As Int32
        Get
            Return _dataSectionIndex
        End Get
        Set(ByVal Value As Int32)
            _dataSectionIndex = Value
        End Set
    End Property

    Public Property DataElementIndex As Int32
        Get
            Return _dataElementIndex
        End Get
        Set(ByVal Value As Int32)
            _dataElementIndex = Value
        End Set
    End Property

    Public ReadOnly Property DisplayStacks As MyCollections.TCollection(Of DisplayStack)
        Get
            Return _displayStacks
        End Get
    End Property

    Public Property Width As Int32
        Get
            Return _width
        End Get
        Set(ByVal Value As Int32)
            _width = Value
        End Set
    End Property

    Public Property Height As Int32
        Get
            Return _height
        End Get
        Set(ByVal Value As Int32)
            _height = Value
        End Set
    End Property

    Public Property Padding As Properties.Common.PaddingProperties
        Get
            Return _padding
        End Get
        Set(ByVal Value As Properties.Common.PaddingProperties)
            _padding = Value
        End Set
    End Property

    Public Property BackgroundColor As Color
        Get
            Return _backgroundColor
        End Get
        Set(ByVal Value As Color)
            _backgroundColor = Value
        End Set
    End Property

    Public Property Border As Properties.Common.BorderProperties
        Get
            Return _border
        End Get
        Set(ByVal Value As Properties.Common.BorderProperties)
            _border = Value
        End Set
    End Property

    Public Property AnswerBankBackgroundColor As Color
        Get
            Return _answerBankBackgroundColor
        End Get
        Set(ByVal value As Color)
            _answerBankBackgroundColor = value
        End Set
    End Property

    Public Property AnswerBankBorder As Properties.Common.BorderProperties
    Get
        Return _answerBankBorder
    End Get
    Set(ByVal value As Properties.Common.BorderProperties)
        _answerBankBorder = value
    End Set
    End Property

    Public Property AnswerBankPadding As Properties.Common.PaddingProperties
        Get
            Return _answerBankPadding
        End Get
        Set(ByVal value As Properties.Common.PaddingProperties)
            _answerBankPadding = value
        End Set
    End Property

    Public Property ForceToNextPage As Boolean
        Get
            Return _forceToNextPage
        End Get
        Set(ByVal value As Boolean)
            _forceToNextPage = value
        End Set
    End Property

    Public Property KeepTogether As Boolean
        Get
            Return _keepTogether
        End Get
        Set(ByVal value As Boolean)
            _keepTogether = value
        End Set
    End Property
#End Region

#Region "Clone"
    ''' <summary>
    ''' MemberwiseClone copies every field by value, so the clone shares its Padding, Border and
    ''' answer-bank objects with the original. Changing a property on one of those objects shows up
    ''' in both copies; assigning a new object does not.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim e As DisplayElement = DirectCast(MemberwiseClone, DisplayElement)
        ' Without this line the clone and the original would share one stack collection, and
        ' adding or removing a stack on either would change both. The collection's own Clone
        ' decides whether the stacks inside it are copied as well.
        e._displayStacks = DirectCast(DisplayStacks.Clone, MyCollections.TCollection(Of DisplayStack))
        Return e
    End Function
#End Region
End Class
