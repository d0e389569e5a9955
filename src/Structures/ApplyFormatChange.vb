Namespace Structures
    ''' <summary>
    ''' Which kinds of document part a global font or color change reaches. The flags mirror
    ''' DocumentActivations; a value made without New has every flag False, so a caller sets only
    ''' the parts it means (for example Numbering alone after the numbering dialog).
    ''' </summary>
    Public Structure ApplyFormatChange
        Public All As Boolean
        Public Activities As Boolean
        Public Clues As Boolean
        Public WordBanks As Boolean
        Public AnswerBanks As Boolean
        Public TitleGroups As Boolean
        Public Numbering As Boolean
        Public Instructions As Boolean
        Public Titles As Boolean
        Public Alphabet As Boolean
        Public TextBlocks As Boolean
        Public Epigraphs As Boolean
        Public AnswerLines As Boolean
        Public Borders As Boolean
        Public Grids As Boolean
    End Structure
End Namespace
