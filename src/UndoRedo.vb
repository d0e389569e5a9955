''' <summary>
''' Keeps document states for undo and redo. CurrentDocData holds the latest state, and the undo
''' stack keeps at most five earlier states.
''' </summary>
Public Class UndoRedo
#Region "Properties"
    Public Property CurrentDocData As DocData.DocumentData

    Public ReadOnly Property UndoStack As MyCollections.TCollection(Of DocData.DocumentData)
        Get
            Return _undoStack
        End Get
    End Property
    Private _undoStack As New MyCollections.TCollection(Of DocData.DocumentData)

    Public ReadOnly Property RedoStack As MyCollections.TCollection(Of DocData.DocumentData)
        Get
            Return _redoStack
        End Get
    End Property
    Private _redoStack As New MyCollections.TCollection(Of DocData.DocumentData)
#End Region

#Region "Methods"
    Public Sub SetCurrent(ByVal docData As DocData.DocumentData)
        If docData Is Nothing Then Throw New ArgumentNullException("docData")
        ' Keeps a clone as the current state, not the caller's object.
        Dim newCurrent As DocData.DocumentData = docData.Clone
        CurrentDocData = newCurrent
    End Sub

    ''' <summary>
    ''' Any new change clears the redo states. The old current state goes onto the undo stack before
    ''' the clone replaces it. The stack is then trimmed.
    ''' </summary>
    Friend Sub AddToStack(ByVal docData As DocData.DocumentData)
        'Clear the Redo Collection
        RedoStack.Clear()
        'Add the Current to the UndoStack
        If CurrentDocData IsNot Nothing Then UndoStack.Add(CurrentDocData)
        'Set a clone to Current
        Dim newCurrent As DocData.DocumentData = docData.Clone
        CurrentDocData = newCurrent
        'Remove the first item on the collection if over 5
        RemoveStackBottom()
    End Sub

    ''' <summary>
    ''' On an empty undo stack Nothing is returned, and both stacks and CurrentDocData are left
    ''' unchanged.
    ''' </summary>
    Public Function UndoPull() As DocData.DocumentData
        'It is possible that if another object is undone to the list, then the list no longer has this one. This could occur when using auto formulation.
        If UndoStack.Count = 0 Then Return Nothing

        'Push the current doc data to the redo stack
        RedoStack.Add(CurrentDocData)

        Dim previousData As DocData.DocumentData = UndoStack(UndoStack.Count - 1)
        CurrentDocData = previousData
        ' The stored entry becomes current and the caller gets a clone, so the caller's edits do
        ' not reach the stored entry.
        Dim clone As DocData.DocumentData = previousData.Clone
        UndoStack.Remove(previousData)
        Return clone
    End Function

    ''' <summary>
    ''' RedoStack must hold at least one entry; this method has no empty check.
    ''' </summary>
    Public Function RedoPull() As DocData.DocumentData
        'Push the current doc data to the undo stack
        UndoStack.Add(CurrentDocData)
        'Get the redo: we simply get the docdata at the end of the collection
        Dim nextData As DocData.DocumentData = RedoStack(RedoStack.Count - 1)
        CurrentDocData = nextData
        Dim clone As DocData.DocumentData = nextData.Clone
        RedoStack.Remove(nextData)
        Return clone
    End Function

    Private Sub RemoveStackBottom()
        ' Removes one entry per call, from the bottom. With six entries after a push, the one at
        ' index 0 goes, leaving five.
        If UndoStack.Count <= 5 Then Exit Sub
        UndoStack.RemoveAt(0)
    End Sub

    Public Sub Close()
        'Remove the Undo and Redo data items
        UndoStack.Clear()
        ' After Close, UndoStack and RedoStack return Nothing, so this instance cannot be used
        ' again.
        _undoStack = Nothing

        RedoStack.Clear()
        _redoStack = Nothing

        CurrentDocData = Nothing
    End Sub
#End Region
End Class
