' Keeps snapshots of an Epigraph collection for undo and redo. AddToStack records a new state and
' pushes the previous one onto the undo list. UndoPull and RedoPull move the current snapshot
' between the two lists and return a clone of the one they restore. SetCurrent sets a starting
' point without touching either list.
Imports ZallaLor.VocabularyWF5.MyCollections


Namespace DesignElements
Public Class EpigraphsUndoRedo
    Private _currentData As TCollection(Of Epigraph)
    Private _undoStack As New ArrayList
    Private _redoStack As New ArrayList

    Public ReadOnly Property CurrentData() As Global.ZallaLor.VocabularyWF5.MyCollections.TCollection(Of Epigraph)
        Get
            Return _currentData
        End Get
    End Property

    Public ReadOnly Property UndoStack() As Global.System.Collections.ArrayList
        Get
            Return _undoStack
        End Get
    End Property

    Public ReadOnly Property RedoStack() As Global.System.Collections.ArrayList
        Get
            Return _redoStack
        End Get
    End Property

    Friend Sub SetCurrent(ByVal data As TCollection(Of Epigraph))
        _currentData = CType(data.Clone, TCollection(Of Epigraph))
    End Sub

    Friend Sub AddToStack(ByVal data As TCollection(Of Epigraph))
        ' A new edit makes any undone states unreachable, so the redo history is dropped first.
        RedoStack.Clear()
        If Not CurrentData Is Nothing Then UndoStack.Add(CurrentData)
        _currentData = CType(data.Clone, TCollection(Of Epigraph))
        RemoveStackBottom()
    End Sub

    Public Function UndoPull() As Global.ZallaLor.VocabularyWF5.MyCollections.TCollection(Of Epigraph)
        If (UndoStack.Count = 0) Then
            Return Nothing
        End If

        ' The state being left becomes redoable, and the newest undo entry becomes current; the
        ' caller gets a clone of it rather than the stored snapshot.
        RedoStack.Add(CurrentData)

        Dim Data As TCollection(Of Epigraph) = CType(UndoStack(UndoStack.Count - 1), MyCollections.TCollection(Of Epigraph))
        _currentData = Data
        Dim clone As TCollection(Of Epigraph) = CType(Data.Clone, MyCollections.TCollection(Of Epigraph))
        UndoStack.Remove(Data)
        Return clone
    End Function

    Public Function RedoPull() As Global.ZallaLor.VocabularyWF5.MyCollections.TCollection(Of Epigraph)
        UndoStack.Add(CurrentData)
        ' Reads the newest redo entry without checking the count, so RedoStack must hold at least
        ' one entry.
        Dim Data As TCollection(Of Epigraph) = CType(RedoStack(RedoStack.Count - 1), MyCollections.TCollection(Of Epigraph))
        _currentData = Data
        Dim clone As TCollection(Of Epigraph) = CType(Data.Clone, MyCollections.TCollection(Of Epigraph))
        RedoStack.Remove(Data)
        Return clone
    End Function

    Private Sub RemoveStackBottom()
        ' Trims only once the count passes ten: an eleventh push gives 11 entries, and dropping
        ' the oldest at index 0 leaves 10.
        If UndoStack.Count > 10 Then
            UndoStack.RemoveAt(0)
        End If
    End Sub

    Public Sub Clear()
        UndoStack.Clear()
        RedoStack.Clear()
        _currentData = Nothing

    End Sub


End Class
End Namespace
