' Keeps bounded undo and redo histories of snapshots of a sentence collection. AddToStack records
' each new state, pushes the previous snapshot onto the undo stack and clears redo. UndoPull and
' RedoPull move the current snapshot between the stacks and return a clone. Cloning on the way in
' and on the way out keeps the stored snapshots apart from the caller's working copy.
Namespace Sentences

    Public Class SentencesUndoRedo
        Private _currentData As MyCollections.TCollection(Of Sentence)
        Public ReadOnly Property CurrentData() As MyCollections.TCollection(Of Sentence)
            Get
                Return _currentData
            End Get
        End Property
        Private _undoStack As New ArrayList
        Public ReadOnly Property UndoStack() As System.Collections.ArrayList
            Get
                Return _undoStack
            End Get
        End Property
        Private _redoStack As New ArrayList
        Public ReadOnly Property RedoStack() As System.Collections.ArrayList
            Get
                Return _redoStack
            End Get
        End Property
        ''' <summary>
        ''' Replaces the current snapshot with a clone without touching either stack, so no undo
        ''' step is recorded.
        ''' </summary>
        Friend Sub SetCurrent(ByVal data As MyCollections.TCollection(Of Sentence))
            _currentData = DirectCast(data.Clone, MyCollections.TCollection(Of Sentence))
        End Sub
        ''' <summary>
        ''' Any new state discards the redo history. RemoveStackBottom caps the undo stack at 10
        ''' entries, so the 11th push drops the oldest snapshot.
        ''' </summary>
        Friend Sub AddToStack(ByVal data As MyCollections.TCollection(Of Sentence))
            RedoStack.Clear()
            If Not CurrentData Is Nothing Then
                UndoStack.Add(CurrentData)
            End If
            _currentData = DirectCast(data.Clone, MyCollections.TCollection(Of Sentence))
            RemoveStackBottom()
        End Sub
        Public Function UndoPull() As MyCollections.TCollection(Of Sentence)
            ' With nothing to undo, Nothing is returned and both stacks and the current snapshot
            ' stay as they were.
            If UndoStack.Count = 0 Then
                Return Nothing
            End If
            ' The current snapshot becomes redoable and the newest undo entry becomes current. The
            ' caller receives a clone, so its edits cannot alter the stored snapshot.
            RedoStack.Add(CurrentData)
            Dim value As ZallaLor.VocabularyWF5.MyCollections.TCollection(Of Sentence) = DirectCast(UndoStack.Item(UndoStack.Count - 1), ZallaLor.VocabularyWF5.MyCollections.TCollection(Of Sentence))
            _currentData = value
            Dim val As ZallaLor.VocabularyWF5.MyCollections.TCollection(Of Sentence) = DirectCast(value.Clone, ZallaLor.VocabularyWF5.MyCollections.TCollection(Of Sentence))
            UndoStack.Remove(value)
            Return val
        End Function
        ''' <summary>
        ''' Mirrors UndoPull. RedoStack must not be empty, because its top entry is read without a
        ''' count check.
        ''' </summary>
        Public Function RedoPull() As MyCollections.TCollection(Of Sentence)
            UndoStack.Add(CurrentData)
            Dim value As MyCollections.TCollection(Of Sentence) = DirectCast(RedoStack.Item(RedoStack.Count - 1), MyCollections.TCollection(Of Sentence))
            _currentData = value
            Dim val As ZallaLor.VocabularyWF5.MyCollections.TCollection(Of Sentence) = DirectCast(value.Clone, ZallaLor.VocabularyWF5.MyCollections.TCollection(Of Sentence))
            RedoStack.Remove(value)
            Return val
        End Function
        Private Sub RemoveStackBottom()
            If UndoStack.Count > 10 Then
                UndoStack.RemoveAt(0)
            End If
        End Sub
        ''' <summary>
        ''' Because the current snapshot becomes Nothing, the next AddToStack pushes nothing onto
        ''' the undo stack.
        ''' </summary>
        Public Sub Clear()
            UndoStack.Clear()
            RedoStack.Clear()
            _currentData = Nothing
        End Sub
    End Class

End Namespace
