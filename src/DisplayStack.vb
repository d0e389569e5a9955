''' <summary>
''' Holds a vertical run of items inside a display element, with its index, section, size, left
''' edge, current placing position and an optional group. Clone copies the item collection and the
''' group, so that the copy can be changed apart from the original.
''' </summary>
Public Class DisplayStack
    Implements ICloneable

#Region "Properties"
    Public Property Index As Integer
    Public ReadOnly Property MyItems As New Items.ItemCollection

    Public Property MyGroup As DisplayGroup
        Get
            Return _myGroup
        End Get
        Set(ByVal Value As DisplayGroup)
            _myGroup = Value
        End Set
    End Property
    Private _myGroup As DisplayGroup
    Public Property SectionIndex As Int32
    Public Property Width As Int32

    Public Property Height As Int32
    Public Property Left As Int32

    Public Property CurrentLeft As Int32
    Public Property CurrentTop As Int32
#End Region

#Region "Constructors"
    ''' <summary>
    ''' CurrentLeft starts at the stack's left edge. CurrentTop and Height start at 0 until a caller
    ''' sets them.
    ''' </summary>
    Public Sub New(ByVal width As Int32, ByVal left As Int32)
        Me.Width = width
        Me.Left = left
        Me.CurrentLeft = left
    End Sub
#End Region

#Region "Cloning"
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim ds As DisplayStack = DirectCast(MemberwiseClone, DisplayStack)
        ' Assigns the backing field of the ReadOnly auto property, because the property itself
        ' can't be set after construction.
        ds._myItems = DirectCast(MyItems.Clone, Items.ItemCollection)
        ' The group is cloned only when one is set, so a stack without a group gives a clone
        ' without one.
        If MyGroup IsNot Nothing Then ds._myGroup = DirectCast(MyGroup.Clone, DisplayGroup)
        Return ds
    End Function
#End Region

End Class
