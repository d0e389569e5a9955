' Undo/redo history of ArrayList snapshots: a current list plus two stacks whose last item is the
' top. AddToStack records a new state by pushing a shallow copy of the previous current list and
' clearing redo. UndoPull and RedoPull move the current list onto the opposite stack and return a
' fresh copy of the restored one, so changes the caller makes to it do not reach stored history.
Imports ZallaLor.VocabularyWF5.MyCollections

Public Class UndoRedoList
#Region " Fields "

    Private _currentList As ArrayList
    Private _undoStack As TCollection(Of ArrayList) = New TCollection(Of ArrayList)()
    Private _redoStack As TCollection(Of ArrayList) = New TCollection(Of ArrayList)()

#End Region

#Region " Properties "

    Public ReadOnly Property CurrentList() As ArrayList
        Get
            Return _currentList
        End Get
    End Property

    Public ReadOnly Property UndoStack() As TCollection(Of ArrayList)
        Get
            Return _undoStack
        End Get
    End Property

    Public ReadOnly Property RedoStack() As TCollection(Of ArrayList)
        Get
            Return _redoStack
        End Get
    End Property

#End Region

    Public Sub SetCurrent(ByVal list As ArrayList)
        _currentList = list
    End Sub

    ''' <summary>
    ''' The first call, with no current list, pushes nothing. Each call then trims the oldest entry:
    ''' when the 11th snapshot is added, the count of 11 exceeds 10 and item 0 is dropped.
    ''' </summary>
    Friend Sub AddToStack(ByVal list As ArrayList)
        RedoStack.Clear()
        If Me.CurrentList IsNot Nothing Then
            UndoStack.Add(CType(Me.CurrentList.Clone(), ArrayList))
        End If

        _currentList = list

        RemoveStackBottom()
    End Sub

    ''' <summary>
    ''' Returns Nothing when there is nothing to undo. One copy becomes the new current list and a
    ''' separate copy is returned.
    ''' </summary>
    Public Function UndoPull() As ArrayList
        If UndoStack.Count = 0 Then
            Return Nothing
        End If
        RedoStack.Add(CType(Me.CurrentList.Clone(), ArrayList))
        Dim undoList As ArrayList = UndoStack.Item(UndoStack.Count - 1)
        _currentList = CType(undoList.Clone(), ArrayList)
        Dim retList As ArrayList = CType(undoList.Clone(), ArrayList)
        UndoStack.Remove(undoList)
        Return retList
    End Function

    ''' <summary>
    ''' RedoStack must be non-empty and CurrentList non-null before calling.
    ''' </summary>
    Public Function RedoPull() As ArrayList
        UndoStack.Add(CType(Me.CurrentList.Clone(), ArrayList))

        Dim undoList As ArrayList = RedoStack.Item(RedoStack.Count - 1)
        _currentList = CType(undoList.Clone(), ArrayList)
        Dim retList As ArrayList = CType(undoList.Clone(), ArrayList)
        RedoStack.Remove(undoList)
        Return retList
    End Function

    Private Sub RemoveStackBottom()
        If UndoStack.Count > 10 Then
            UndoStack.RemoveAt(0)
        End If
    End Sub

    Public Sub Reset()
        UndoStack.Clear()
        RedoStack.Clear()
        _currentList = Nothing
    End Sub

    ''' <summary>
    ''' The stacks are set to Nothing here, so the object must not be used after Close.
    ''' </summary>
    Public Sub Close()
        UndoStack.Clear()
        _undoStack = Nothing
        RedoStack.Clear()
        _redoStack = Nothing
        _currentList = Nothing
    End Sub
End Class
