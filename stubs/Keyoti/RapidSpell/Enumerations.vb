' Stand-in for Keyoti RapidSpell's setting types (Keyoti.RapidSpell enums and
' Keyoti.RapidSpell.Options.UserOptions.StorageType), with the values the designers assign.

Namespace Global.Keyoti.RapidSpell

    Public Enum LanguageType
        English
    End Enum

    Public Enum OperationScope
        AllTextBoxes
        AllTextComponents
    End Enum

    Public Enum SuggestionsMethodType
        HashingSuggestions
    End Enum

    Public Enum UnderlineStyle
        Dot
        Squiggle
    End Enum

End Namespace

Namespace Global.Keyoti.RapidSpell.Options

    ''' <summary>Where a checker would keep the user's option choices.</summary>
    Public Class UserOptions
        Public Enum StorageType
            IsolatedStorage
            Registry
        End Enum
    End Class

End Namespace
