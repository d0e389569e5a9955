' Stand-in for Keyoti RapidSpell's event arguments (Keyoti.RapidSpell.Event): CreateDialogView lets
' the form supply its own dialog view; SpellCheckFinished tells that a check has ended.

Namespace Global.Keyoti.RapidSpell.[Event]

    Public Class CreateDialogViewEventArgs
        Inherits System.EventArgs

        ''' <summary>The view the handler supplies; left Nothing, the dialog uses its own.</summary>
        Public Property NewView As Keyoti.RapidSpell.DialogViews.IDialogView
    End Class

    Public Class SpellCheckEventArgs
        Inherits System.EventArgs

        Public Sub New(ByVal cancelled As Boolean)
            Me.Cancelled = cancelled
        End Sub

        ''' <summary>True if the user ended the check before the end of the text.</summary>
        Public ReadOnly Property Cancelled As Boolean
    End Class

    Public Delegate Sub CreateDialogViewEventHandler(ByVal sender As Object, ByVal e As CreateDialogViewEventArgs)
    Public Delegate Sub SpellCheckEventHandler(ByVal sender As Object, ByVal e As SpellCheckEventArgs)

End Namespace
