''' <summary>
''' Shows the wait cursor for the life of a Using block and puts the previous cursor back at its
''' end: Using New Hourglass ... End Using.
''' </summary>
Public NotInheritable Class Hourglass
    Implements IDisposable

    Private ReadOnly m_previousCursor As Cursor
    Private m_disposed As Boolean

    Public Sub New()
        m_previousCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_disposed Then
            Cursor.Current = If(m_previousCursor, Cursors.Default)
            m_disposed = True
        End If
    End Sub

End Class
