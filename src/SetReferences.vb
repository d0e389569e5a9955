''' <summary>
''' Builds, once per instance, a fixed catalogue of activity sets. Each entry pairs a ClassName
''' string with the ListName shown for it, its ListCategory and three flags. The constructor creates
''' the collection and fills it, so Items is complete as soon as New returns and nothing else in
''' this class adds to it. Entries are added grouped Miscellaneous, Sentences, Text, then Word
''' Lists. Each one is built in MyRef, and a clone of it is what gets stored, so the collection
''' never holds the MyRef object itself.
''' </summary>
Friend Class SetReferences

    '-------------------------------
    Friend ReadOnly Property Items() As MyCollections.TCollection(Of SetReference)
    '-----------------------------
    Friend Sub New()
        ' Items has no setter, so its backing field _Items is assigned directly. It must be set
        ' before LoadReferences adds through Items, or the first Add would be called on Nothing.
        _Items = New MyCollections.TCollection(Of SetReference)()
        ' This runs once per instance, so two SetReferences objects each hold their own separate
        ' copies of every entry.
        Call Me.LoadReferences()
    End Sub
    '---------------------------------------------
    Private Sub LoadReferences()
        ' 39 entries are added in all: 2 Miscellaneous, 8 Sentences, 8 Text and 21 Word Lists.
        ' Flags not named in an initializer stay False, and SubCategory is never set here, so it
        ' stays empty for every entry.
        Dim MyRef As New SetReference() With {.ClassName = "Miscellaneous.LetterPatterns",
                                         .ListName = "Letter Patterns", .ListCategory = "Miscellaneous", .BasicSet = True, .StarterSet = True}
        ' Clone is a MemberwiseClone. Since SetReference holds only strings and Booleans, the
        ' stored copy shares nothing that a later change to MyRef could alter. MyRef is in any
        ' case replaced by a new object before the next entry.
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Miscellaneous.Boggle",
                                         .ListName = "Boggle", .ListCategory = "Miscellaneous"}
        ' Boggle is the only Miscellaneous entry with no flag set.
        Items.Add(CType(MyRef.Clone, SetReference))
        '_________________________________________________________________________________
        ' sentences category

        MyRef = New SetReference() With {.ClassName = "Sentences.SpellingHunt",
                                         .ListName = "Spelling Hunt", .ListCategory = "Sentences", .BasicSet = True}
        ' BasicSet marks 19 of the 39 entries. StarterSet marks 6, and each of those 6 is also
        ' BasicSet.
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Sentences.ScrambledSentences",
                                         .ListName = "Scrambled Sentences", .ListCategory = "Sentences", .BasicSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Sentences.ShortAnswer",
                                         .ListName = "Short Answer", .ListCategory = "Sentences", .BasicSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Sentences.SentenceFinishers",
                                         .ListName = "Sentence Finishers", .ListCategory = "Sentences"}
        Items.Add(CType(MyRef.Clone, SetReference))
        ' StrippedSentences is the only Sentences entry that is also in the starter set.
        MyRef = New SetReference() With {.ClassName = "Sentences.StrippedSentences",
                                         .ListName = "Stripped Sentences", .ListCategory = "Sentences", .BasicSet = True, .StarterSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Sentences.MissingWords",
                                         .ListName = "Missing Words", .ListCategory = "Sentences"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Sentences.SentenceMatchups",
                                         .ListName = "Sentence Match-Ups", .ListCategory = "Sentences"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Sentences.SentenceParsing",
                                        .ListName = "Sentence Parsing", .ListCategory = "Sentences"}
        Items.Add(CType(MyRef.Clone, SetReference))
        '_________________________________________________________________________________
        ' text category
        MyRef = New SetReference() With {.ClassName = "TextActivities.Cloze",
                                         .ListName = "Cloze", .ListCategory = "Text", .BasicSet = True, .StarterSet = True}
        ' The category string is "Text" although the class prefix is "TextActivities". Categories
        ' are not derived from the prefix, so anything grouping by category must use these exact
        ' strings.
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "TextActivities.Cryptogram",
                                         .ListName = "Cryptogram", .ListCategory = "Text"}
        Items.Add(CType(MyRef.Clone, SetReference))
        ' This ClassName ends like Wordlists.MissingLetters. The prefix and the ListName ("Missing
        ' Letters in Text" against "Missing Letters") are what tell the two entries apart.
        MyRef = New SetReference() With {.ClassName = "TextActivities.MissingLetters",
                                         .ListName = "Missing Letters in Text", .ListCategory = "Text", .BasicSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "TextActivities.Punctuation",
                                         .ListName = "Punctuation Practice", .ListCategory = "Text"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "TextActivities.WordCounts",
                                         .ListName = "Word Counts", .ListCategory = "Text", .BasicSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "TextActivities.Dictation",
                                         .ListName = "Dictation", .ListCategory = "Text"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "TextActivities.MixedUpText",
                                         .ListName = "Mixed-Up Text", .ListCategory = "Text"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "TextActivities.SpellingQuest",
                                         .ListName = "Spelling Quest", .ListCategory = "Text", .BasicSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        '__________________________________________________________________________________
        ' wordlists category
        MyRef = New SetReference() With {.ClassName = "Wordlists.MissingLetters",
                                         .ListName = "Missing Letters", .ListCategory = "Word Lists", .BasicSet = True}
        ' The category is "Word Lists", with a space, although the class prefix is "Wordlists".
        ' All 21 entries below use this same category string.
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.Jumbles",
                                         .ListName = "Jumbles", .ListCategory = "Word Lists", .BasicSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.Lined",
                                         .ListName = "Lined", .ListCategory = "Word Lists"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.StudySheet",
                                         .ListName = "Study Sheet", .ListCategory = "Word Lists", .BasicSet = True, .StarterSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        ' Of the two alphabetical-order entries, only this first one is in the basic set. The
        ' ListNames differ only in the trailing numeral.
        MyRef = New SetReference() With {.ClassName = "Wordlists.Alphabetical",
                                         .ListName = "Alphabetical Order I", .ListCategory = "Word Lists", .BasicSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.AlphabeticalTwo",
                                         .ListName = "Alphabetical Order II", .ListCategory = "Word Lists"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.Matching",
                                         .ListName = "Matching", .ListCategory = "Word Lists", .BasicSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.WordShapes",
                                         .ListName = "Word Shapes", .ListCategory = "Word Lists"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.MultipleChoice",
                                         .ListName = "Multiple Choice", .ListCategory = "Word Lists"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.SpellingChallenge",
                                         .ListName = "Spelling Challenge", .ListCategory = "Word Lists"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.Decoding",
                                         .ListName = "Decoding", .ListCategory = "Word Lists"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.MagicSquare",
                                         .ListName = "Magic Square", .ListCategory = "Word Lists"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.Spiral",
                                         .ListName = "Spiral", .ListCategory = "Word Lists"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.HiddenLetters",
                                         .ListName = "Hidden Letters", .ListCategory = "Word Lists", .BasicSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.AlphabetSoup",
                                         .ListName = "Alphabet Soup", .ListCategory = "Word Lists"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.SecretTrails",
                                         .ListName = "Secret Trails", .ListCategory = "Word Lists"}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.WordLinks",
                                         .ListName = "Word Links", .ListCategory = "Word Lists", .BasicSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.WordMaze",
                                         .ListName = "Word Maze", .ListCategory = "Word Lists", .BasicSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        ' This is the only entry with WordSearchSet set, and it also carries both other flags.
        MyRef = New SetReference() With {.ClassName = "Wordlists.WordSearch",
                                         .ListName = "Word Search", .ListCategory = "Word Lists", .BasicSet = True, .StarterSet = True, .WordSearchSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.Crossword",
                                         .ListName = "Crossword", .ListCategory = "Word Lists", .BasicSet = True, .StarterSet = True}
        Items.Add(CType(MyRef.Clone, SetReference))
        MyRef = New SetReference() With {.ClassName = "Wordlists.Framework",
                                         .ListName = "Framework", .ListCategory = "Word Lists"}
        ' Framework is the last entry added, closing the Word Lists group.
        Items.Add(CType(MyRef.Clone, SetReference))
        '_________________________________

    End Sub

End Class
'----------------------------------------
Friend Class SetReference : Implements ICloneable


    ''' <summary>
    ''' Parameterless constructor; the property initializers give each string property String.Empty
    ''' and each flag False.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub
    '--------------------------------------
    Friend Property ClassName() As String = String.Empty
    '------------------------------------
    Friend Property ListName() As String = String.Empty
    '------------------------------------
    Friend Property ListCategory() As String = String.Empty
    '------------------------------------
    Public Property SubCategory() As String = String.Empty
    '-------------------------------------
    Public Property BasicSet As Boolean
    '---------------------------------------
    Public Property StarterSet As Boolean
    '--------------------------------------
    Public Property WordSearchSet As Boolean
    '----------------------------------------------------------
    Public Function Clone() As Object Implements ICloneable.Clone
        ' A shallow copy is a full one here: every property is a string or a Boolean, so the clone
        ' and the original share no mutable state.
        Dim MyReference As SetReference = CType(MemberwiseClone(), SetReference)
        Return MyReference
    End Function
    '----------------------------------------------------
End Class
'----------------------------------------
