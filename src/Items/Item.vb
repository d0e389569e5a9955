' Abstract base for everything laid out on a worksheet page: it stores bookkeeping indexes, the
' item's type, its box (Left, Top, Width, Height) and its page and column. Layout code places an
' item with SetLocationLeft and SetLocationTop and shifts it with the Adjust methods, which
' subclasses override so their drawn parts move with the box. Every overridable member here is
' empty, so a subclass that does not override Clone, Edit or CalculateHeight gets Nothing, False
' or 0.
Imports ZallaLor.VocabularyWF5.Enumerations

Namespace Items

    Public MustInherit Class Item
        Implements ICloneable

        Private _index As Integer
        Public Property Index() As Integer
            Get
                Return _index
            End Get
            Set(ByVal Value As Integer)
                _index = Value
            End Set
        End Property

        Private _highestIndex As Integer
        Public Property HighestIndex() As Integer
            Get
                Return _highestIndex
            End Get
            Set(ByVal Value As Integer)
                _highestIndex = Value
            End Set
        End Property

        ''' <summary>
        ''' Each subclass constructor sets this; the base leaves it at the enumeration's default
        ''' value.
        ''' </summary>
        Private _itemType As ItemTypeEnumeration
        Public Property ItemType() As ItemTypeEnumeration
            Get
                Return _itemType
            End Get
            Set(ByVal Value As ItemTypeEnumeration)
                _itemType = Value
            End Set
        End Property

        Private _elementIndex As Integer
        Public Property ElementIndex() As Integer
            Get
                Return _elementIndex
            End Get
            Set(ByVal Value As Integer)
                _elementIndex = Value
            End Set
        End Property

        Private _sectionIndex As Integer
        Public Property SectionIndex() As Integer
            Get
                Return _sectionIndex
            End Get
            Set(ByVal Value As Integer)
                _sectionIndex = Value
            End Set
        End Property

        Private _width As Integer
        Public Property Width() As Integer
            Get
                Return _width
            End Get
            Set(ByVal Value As Integer)
                _width = Value
            End Set
        End Property

        Private _height As Integer
        Public Property Height() As Integer
            Get
                Return _height
            End Get
            Set(ByVal Value As Integer)
                _height = Value
            End Set
        End Property

        ''' <summary>
        ''' Left, Top, Width and Height are unscaled layout units; the Draw overrides multiply them
        ''' by zoom and subtract the offsets.
        ''' </summary>
        Private _left As Integer
        Public Property Left() As Integer
            Get
                Return _left
            End Get
            Set(ByVal Value As Integer)
                _left = Value
            End Set
        End Property

        Private _top As Integer
        Public Property Top() As Integer
            Get
                Return _top
            End Get
            Set(ByVal Value As Integer)
                _top = Value
            End Set
        End Property

        Private _pageNumber As Integer
        Public Property PageNumber() As Integer
            Get
                Return _pageNumber
            End Get
            Set(ByVal Value As Integer)
                _pageNumber = Value
            End Set
        End Property

        Private _columnNumber As Integer
        Public Property ColumnNumber() As Integer
            Get
                Return _columnNumber
            End Get
            Set(ByVal Value As Integer)
                _columnNumber = Value
            End Set
        End Property

        ''' <summary>
        ''' Visible starts as False because nothing here sets it, and the Draw overrides in these
        ''' item classes do not read it.
        ''' </summary>
        Private _visible As Boolean
        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal Value As Boolean)
                _visible = Value
            End Set
        End Property

        Protected Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' With no body this returns 0 unless a subclass overrides it.
        ''' </summary>
        Public Overridable Function CalculateHeight() As Integer
        End Function

        Public Overridable Sub CreateStructure()

        End Sub

        Public Overridable Sub CreateStructure(ByVal orientation As OrientationEnumeration)

        End Sub

        ''' <summary>
        ''' The columnWidth parameter is part of the signature, but none of the overrides in these
        ''' item classes read it.
        ''' </summary>
        Public Overridable Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)

        End Sub

        Public Overridable Sub SetLocationTop(ByVal top As Integer)

        End Sub

        ''' <summary>
        ''' The Adjust methods add a delta rather than assign, so each override must move every
        ''' dependent coordinate by the same amount to keep their offsets from the box.
        ''' </summary>
        Public Overridable Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)

        End Sub

        Public Overridable Sub AdjustLocationTop(ByVal topAdjustment As Integer)

        End Sub

        Public Overridable Function Edit() As Boolean

        End Function

        ''' <summary>
        ''' The base returns Nothing; the concrete items override it with MemberwiseClone and then
        ''' copy any component they must not share.
        ''' </summary>
        Public Overridable Function Clone() As Object Implements System.ICloneable.Clone

        End Function

        ''' <summary>
        ''' The offsets are subtracted after scaling by zoom, so they are in zoomed units; the
        ''' myStringFormat instance comes from the caller and TextLineItem changes it in place.
        ''' </summary>
        Friend Overridable Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, _
                            ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)

        End Sub
    End Class


End Namespace
