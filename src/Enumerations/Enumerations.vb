Namespace Enumerations

#Region "Property grid ids and tags"

    ''' <summary>
    ''' Ids passed to PropertyGrid.AppendProperty. The grid hands the id back in
    ''' PropertyButtonClicked and PropertyUpDown, so these values must equal the integer ids the
    ''' GetProperties code passes (1 color rows, 2 check boxes, 3 option lists, 4 and 5 up/down rows,
    ''' 7 and up the edit buttons).
    ''' </summary>
    Public Enum PropertyIdEnumeration
        Color = 1
        CheckBox = 2
        Options = 3
        ''' <summary>Up/down rows that step by 1 (id 4).</summary>
        Numeric = 4
        ''' <summary>Up/down rows that step by 5 (id 5: paddings and spacings).</summary>
        NumericNote = 5
        ''' <summary>Font of a design element (Title, Text, Epigraph, Alphabet).</summary>
        ButtonEditFont1 = 7
        ButtonEditInstructionsFont = 8
        ButtonEditNumberingFont = 9
        ''' <summary>Appearance font of an activity (AppearanceProperties.EditMyFont).</summary>
        ButtonEditAppearanceFont = 10
        ButtonEditAnswerBankFont = 11
        ButtonEditCluesFont = 12
        ButtonEditFieldsFont = 13
        ButtonEditTitleFont = 14
        ButtonEditEpigraphFont = 15
        ''' <summary>Second font of an activity (clues font, decoder font).</summary>
        ButtonEditFont2 = 16
        ''' <summary>Table numbering / coordinates font.</summary>
        ButtonEditTableNumberingFont = 17
        ''' <summary>Main editor of an element (word list, text, picture, epigraph).</summary>
        ButtonEditElement1 = 18
        ButtonEditElement2 = 19
        ButtonEditBadWords = 20
        ButtonEditBadWordsWordBank = 21
    End Enum

    ''' <summary>
    ''' Row ids by value type (Matching.vb). The values are the ids the other files pass for the
    ''' same kind of row; StringType is the clues font button (ButtonEditFont2).
    ''' </summary>
    Public Enum PropertyTypeEnumeration
        ColorType = 1
        BooleanType = 2
        EnumerationType = 3
        Int32Type = 4
        StringType = 16
    End Enum

    ' Row ids by grid look (HiddenLetters.vb); values as the ids other files pass.
    Namespace PropertyType
        Public Enum SmartPropertyType
            FormattedText = 1
            CheckBox = 2
            Options = 3
            Edit = 4
        End Enum
    End Namespace

    ''' <summary>
    ''' Property.Tag values of grid rows; MyPropertyGridCollection raises its events by the tag's
    ''' name.
    ''' </summary>
    Public Enum PropertyTagEnumeration
        Category
        DocumentRefresh
        ActivityGenerate
        ActivityUpdate
        ActivityUpdateSecondary
        ChangePage
        RichTextFontUpdate
        RichTextColorUpdate
        RichTextKeyColorUpdate
    End Enum

#End Region

#Region "Document objects"

    Public Enum ObjectTypeEnumeration
        Section
        Element
    End Enum

    Public Enum ElementTypeEnumeration
        Activity
        DesignElement
    End Enum

    Public Enum ActivityTypeEnumeration
        None
        Wordlists
        Sentences
        Text
        Miscellaneous
    End Enum

    Public Enum ItemTypeEnumeration
        Activity
        AnswerBank
        Image
        Line
        Text
        TextLine
    End Enum

    Public Enum PastePositionEnumeration
        PasteBefore
        PasteAfter
    End Enum

    Public Enum OrientationEnumeration
        Horizontal
        Vertical
    End Enum

    Public Enum ExerciseFormatStyleEnumeration
        Standard
        Table
    End Enum

#End Region

#Region "Layout and format"

    Public Enum AlignmentEnumeration
        Left
        Center
        Right
    End Enum

    ''' <summary>Displayed as "Left", "Right".</summary>
    Public Enum PictureAlignmentEnumeration
        Left
        Right
    End Enum

    Public Enum PictureSizeModeEnumeration
        Normal
        Stretch
    End Enum

    ''' <summary>Displayed as "Alpabet", "Script".</summary>
    Public Enum AlphabetScriptEnumeration
        Alphabet
        Script
    End Enum

    ''' <summary>Displayed as "Solid", "Dot", "Dash".</summary>
    Public Enum AppearanceAnswerLinesEnumeration
        Solid
        Dot
        Dash
    End Enum

    ''' <summary>List order of EditorColumnsControl: Auto first.</summary>
    Public Enum AnswerBankColumnsEnumeration
        Auto = 0
        One = 1
        Two = 2
        Three = 3
        Four = 4
        Five = 5
        Six = 6
    End Enum

    Public Enum AnswerBankNumberingEnumeration
        None
        Uppercase
        Lowercase
        Numeric
    End Enum

    Public Enum WordOrderEnumeration
        Original
        Alphabetical
        Random
    End Enum

    Public Enum NumberingDirectionEnumeration
        ByRow
        ByColumn
    End Enum

    ''' <summary>Decoration after an exercise number: "1.", "1)" or a circled number.</summary>
    Public Enum NumberingStyle
        Period
        Parenthesis
        Circle
    End Enum

    Public Enum NumberingSystemEnumeration
        None
        Document
        Activity
        ActivityLetterOnly
    End Enum

    ''' <summary>
    ''' Text case. StringUtilities.ChangeTextCase takes the value as an Integer: 0 lower, 1 upper.
    ''' </summary>
    Public Enum TextCaseEnumeration
        Lowercase = 0
        Uppercase = 1
    End Enum

    ''' <summary>0 lower, 1 upper, 2 original case (StringUtilities.ChangeTextCase).</summary>
    Public Enum TextCaseExtendedEnumeration
        Lowercase = 0
        Uppercase = 1
        OriginalCase = 2
    End Enum

#End Region

#Region "Activities"

    ''' <summary>Displayed as "Clues 1", "Clues 2", "Clues 3".</summary>
    Public Enum ClueSetEnumeration
        Clues1
        Clues2
        Clues3
    End Enum

    ''' <summary>Displayed as "None", "Clues 1", "Clues 2", "Clues 3".</summary>
    Public Enum ClueSet2Enumeration
        None
        Clues1
        Clues2
        Clues3
    End Enum

    ''' <summary>Displayed as "Concatenation", "No Concatenation", "No Concatenation with Fill Letters".</summary>
    Public Enum ConcatenationEnumeration
        Concatenation
        NoConcatenation
        NoConcatenationWithFillLetters
    End Enum

    Public Enum AlphabeticalOrderEnumeration
        Ascending
        Descending
    End Enum

    ''' <summary>Displayed as "None", "Show 5% Hints" ... "Show 50% Hints".</summary>
    Public Enum HintsEnumeration
        None
        Five
        Ten
        Twenty
        TwentyFive
        ThirtyThree
        Fifty
    End Enum

    ''' <summary>Displayed as "None", "5% Hints", "10% Hints", "20% Hints", "33% Hints", "First Letter".</summary>
    Public Enum FrameworkHintsEnumeration
        None
        Five
        Ten
        Twenty
        ThirtyThree
        FirstLetter
    End Enum

    ''' <summary>As HintsEnumeration, plus "First Letter" last.</summary>
    Public Enum WordShapesHintsEnumeration
        None
        Five
        Ten
        Twenty
        TwentyFive
        ThirtyThree
        Fifty
        FirstLetter
    End Enum

    ''' <summary>Number of decoder letters given away as hints (the value is the count).</summary>
    Public Enum DecoderHintsEnumeration
        None = 0
        One = 1
        Two = 2
        Three = 3
        Four = 4
        Five = 5
        Six = 6
    End Enum

    ''' <summary>Displayed as "Alphabetic", "Letter Before", "Letter After".</summary>
    Public Enum DecoderTypeEnumeration
        Alphabetic
        LetterBefore
        LetterAfter
    End Enum

    Public Enum KeyStyleEnumeration
        Capsules
        Lines
    End Enum

    Public Enum ShapesEnumeration
        Rectangle
        Frame
        LShape
        Holes
    End Enum

    ''' <summary>
    ''' Directions 0 to 7 in the order of Components.Capsule.Direction and
    ''' WordSearch.GetSelectedDirections.
    ''' </summary>
    Public Enum WordSearchDirectionEnumeration
        WestToEast = 0
        NorthwestToSoutheast = 1
        NorthToSouth = 2
        NortheastToSouthwest = 3
        EastToWest = 4
        SoutheastToNorthwest = 5
        SouthToNorth = 6
        SouthwestToNortheast = 7
    End Enum

    Public Enum SecretTrailDirectionEnumeration
        Up
        Right
        Down
        Left
    End Enum

    ''' <summary>Spiral direction, displayed as "In", "Out".</summary>
    Public Enum DirectionEnumeration
        DirectionIn
        DirectionOut
    End Enum

    Public Enum SquareSizeEnumeration
        ThreeByThree
        FourByFour
    End Enum

    ''' <summary>Displayed as "None", "Dot", "Dash", "Underline".</summary>
    Public Enum ReplacementEnumeration
        None
        Dot
        Dash
        Underline
    End Enum

    ''' <summary>List order of EditorMissingLettersControl.</summary>
    Public Enum MissingLettersEnumeration
        Custom
        Random
        Vowels
        Consonants
        One
        Two
        Three
        Four
        Five
        Six
    End Enum

    ''' <summary>Bit flags: shown as check boxes "Starters", "Enders".</summary>
    <Flags()> _
    Public Enum FinisherEnumerations
        Starters = 1
        Enders = 2
    End Enum

#End Region

End Namespace
