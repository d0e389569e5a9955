' The same undo/redo scheme as UndoRedoList, for strings. Strings are immutable, so they are
' stored and returned without copying. AddToStack does not push an empty current text, so the
' starting empty state is never an undo step.
Imports ZallaLor.VocabularyWF5.MyCollections

Public Class UndoRedoText
#Region " Fields "

    Private _currentText As String = String.Empty
    Private _undoStack As TCollection(Of String) = New TCollection(Of String)()
    Private _redoStack As TCollection(Of String) = New TCollection(Of String)()

#End Region

#Region " Properties "

    Public Property CurrentText() As String
        Get
            Return _currentText
        End Get
        Set(ByVal value As String)
            _currentText = value
        End Set
    End Property

    Public ReadOnly Property UndoStack() As TCollection(Of String)
        Get
            Return _undoStack
        End Get
    End Property

    Public ReadOnly Property RedoStack() As TCollection(Of String)
        Get
            Return _redoStack
        End Get
    End Property

#End Region

    Public Sub SetCurrent(ByVal text As String)
        CurrentText = text
    End Sub

    ''' <summary>
    ''' Starting from "", AddToStack("a") pushes nothing and AddToStack("ab") then pushes "a". The
    ''' undo stack keeps at most 10 entries, dropping the oldest.
    ''' </summary>
    Friend Sub AddToStack(ByVal text As String)
        RedoStack.Clear()
        If Me.CurrentText <> String.Empty Then
            UndoStack.Add(Me.CurrentText)
        End If

        CurrentText = text

        RemoveStackBottom()
    End Sub

    ''' <summary>
    ''' Returns Nothing when the undo stack is empty. Otherwise the current text moves to redo and
    ''' the top undo entry becomes current and is returned.
    ''' </summary>
    Public Function UndoPull() As String
        If UndoStack.Count = 0 Then
            Return Nothing
        End If

        RedoStack.Add(Me.CurrentText)

        Dim undoText As String = UndoStack.Item(UndoStack.Count - 1)
        CurrentText = undoText
        UndoStack.RemoveAt(UndoStack.Count - 1)
        Return CurrentText
    End Function

    ''' <summary>
    ''' RedoStack must be non-empty before calling.
    ''' </summary>
    Public Function RedoPull() As String
        UndoStack.Add(CurrentText)

        Dim undoText As String = RedoStack.Item(RedoStack.Count - 1)
        CurrentText = undoText
        RedoStack.RemoveAt(RedoStack.Count - 1)
        Return CurrentText
    End Function

    Private Sub RemoveStackBottom()
        If UndoStack.Count > 10 Then
            UndoStack.RemoveAt(0)
        End If
    End Sub

    Public Sub Reset()
        UndoStack.Clear()
        RedoStack.Clear()
        CurrentText = String.Empty
    End Sub

    ''' <summary>
    ''' The stacks are set to Nothing, so the object must not be used after Close.
    ''' </summary>
    Public Sub Close()
        UndoStack.Clear()
        _undoStack = Nothing
        RedoStack.Clear()
        _redoStack = Nothing
        CurrentText = String.Empty
    End Sub
End Class
