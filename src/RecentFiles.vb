''' <summary>A word list opened or saved lately (Wordlists editor, "recent" menus).</summary>
Public Class RecentWordList
    Inherits RecentDocument
End Class

''' <summary>A sentence collection opened or saved lately.</summary>
Public Class RecentSentenceCollection
    Inherits RecentDocument
End Class

''' <summary>A text file opened or saved lately.</summary>
Public Class RecentTextFile
    Inherits RecentDocument
End Class
