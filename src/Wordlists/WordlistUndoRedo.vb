Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Wordlists

    ''' <summary>
    ''' Undo and redo for the word-list editor: the current list plus up to ten earlier snapshots.
    ''' Each snapshot is a clone, so later edits of the grid's list don't change it.
    ''' </summary>
    Public Class WordlistUndoRedo
        Private _currentData As TCollection(Of WordItem)
        Private ReadOnly _undoStack As New Stack(Of TCollection(Of WordItem))
        Private ReadOnly _redoStack As New Stack(Of TCollection(Of WordItem))

        Public ReadOnly Property CurrentData() As TCollection(Of WordItem)
            Get
                Return _currentData
            End Get
        End Property

        Public ReadOnly Property UndoStack() As Stack(Of TCollection(Of WordItem))
            Get
                Return _undoStack
            End Get
        End Property

        Public ReadOnly Property RedoStack() As Stack(Of TCollection(Of WordItem))
            Get
                Return _redoStack
            End Get
        End Property

        Friend Sub SetCurrent(ByVal data As TCollection(Of WordItem))
            _currentData = DirectCast(data.Clone, TCollection(Of WordItem))
        End Sub

        ''' <summary>
        ''' A new edit: the current snapshot goes on the undo stack and the redo history is dropped.
        ''' </summary>
        Friend Sub AddToStack(ByVal data As TCollection(Of WordItem))
            _redoStack.Clear()
            If _currentData IsNot Nothing Then _undoStack.Push(_currentData)
            If _undoStack.Count > 10 Then
                Dim kept As TCollection(Of WordItem)() = _undoStack.ToArray
                _undoStack.Clear()
                For i As Integer = 9 To 0 Step -1
                    _undoStack.Push(kept(i))
                Next
            End If
            SetCurrent(data)
        End Sub

        ''' <summary>
        ''' Returns a clone of the previous snapshot, or Nothing when there is none.
        ''' </summary>
        Public Function UndoPull() As TCollection(Of WordItem)
            If _undoStack.Count = 0 Then Return Nothing
            _redoStack.Push(_currentData)
            _currentData = _undoStack.Pop
            Return DirectCast(_currentData.Clone, TCollection(Of WordItem))
        End Function

        Public Function RedoPull() As TCollection(Of WordItem)
            If _redoStack.Count = 0 Then Return Nothing
            _undoStack.Push(_currentData)
            _currentData = _redoStack.Pop
            Return DirectCast(_currentData.Clone, TCollection(Of WordItem))
        End Function

        Public Sub Clear()
            _undoStack.Clear()
            _redoStack.Clear()
            _currentData = Nothing
        End Sub
    End Class

End Namespace
