' Declares an empty class with no members or behaviour.
Namespace Miscellaneous
Public Class BoggleGenerator

End Class
End Namespace
