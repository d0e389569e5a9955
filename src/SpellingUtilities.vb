Imports System.IO
Imports System.Linq
Imports Keyoti.RapidSpell

''' <summary>
''' Spelling helpers shared by the editors, the options dialogs and the spelling activities: the
''' list of installed spelling dictionaries (Hunspell .dic/.aff pairs), loading the chosen one into
''' the RapidSpell components, the preview checker, and the misspelling generators that
''' SpellingChallenge and SpellingQuest use, and the dictionary of definitions (word, definition)
''' that Wordlists.FormDictionaryClues searches, read from WordNet (the index.* and data.* files,
''' e.g. Debian's wordnet-base in /usr/share/wordnet).
''' </summary>
Public Module SpellingUtilities

#Region " Member Declarations "

    ''' <summary>The dictionary used when the settings name none or one that is not installed.</summary>
    Public Const DefaultSpellingDictionaryName As String = "English (U.S.)"

    ''' <summary>The checker used outside the dialogs (PreSpellCheck, misspelling filter).</summary>
    Private m_previewSpellChecker As RapidSpellChecker

    Private ReadOnly m_random As New Random()

    ''' <summary>Display names of the Hunspell dictionary files that have no culture name of their own.</summary>
    Private ReadOnly m_knownDictionaryNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"en_US", "English (U.S.)"},
        {"en_GB", "English (U.K.)"},
        {"en_CA", "English (Canada)"},
        {"en_AU", "English (Australia)"},
        {"en_ZA", "English (South Africa)"}}

#End Region

#Region " Dictionaries "

    ''' <summary>The display name of a dictionary file, e.g. en_US.dic gives "English (U.S.)".</summary>
    Private Function GetDictionaryDisplayName(ByVal dictionaryPath As String) As String
        Dim baseName As String = Path.GetFileNameWithoutExtension(dictionaryPath)
        Dim displayName As String = String.Empty
        If m_knownDictionaryNames.TryGetValue(baseName, displayName) Then Return displayName
        Try
            Return Globalization.CultureInfo.GetCultureInfo(baseName.Replace("_"c, "-"c)).EnglishName
        Catch ex As ArgumentException
            Return baseName
        End Try
    End Function

    ''' <summary>Display name -> .dic path of every installed dictionary.</summary>
    Private Function GetDictionaryFiles() As SortedDictionary(Of String, String)
        Dim files As New SortedDictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each dictionaryPath As String In RapidSpellChecker.FindDictionaryFiles()
            Dim displayName As String = GetDictionaryDisplayName(dictionaryPath)
            If Not files.ContainsKey(displayName) Then files.Add(displayName, dictionaryPath)
        Next
        Return files
    End Function

    ''' <summary>
    ''' The names of the installed spelling dictionaries, sorted, e.g. "English (U.S.)".
    ''' </summary>
    Public Function GetAvailableSpellCheckDictionaries() As ArrayList
        Return New ArrayList(GetDictionaryFiles().Keys)
    End Function

    ''' <summary>True when a dictionary of that name is installed.</summary>
    Public Function IsValidSpellingDictionaryName(ByVal name As String) As Boolean
        If String.IsNullOrEmpty(name) Then Return False
        Return GetDictionaryFiles().ContainsKey(name)
    End Function

    ''' <summary>
    ''' The .dic file of the named dictionary; an unknown name falls back to the default
    ''' dictionary (and Nothing when no dictionary is installed at all).
    ''' </summary>
    Private Function GetSpellingDictionaryPath(ByVal name As String) As String
        Dim files As SortedDictionary(Of String, String) = GetDictionaryFiles()
        Dim dictionaryPath As String = Nothing
        If name IsNot Nothing AndAlso files.TryGetValue(name, dictionaryPath) Then Return dictionaryPath
        Return RapidSpellChecker.DefaultDictionaryPath()
    End Function

    ''' <summary>The file of words the user has added ("Add" in the spelling dialog and menus).</summary>
    Private Function GetUserDictionaryPath() As String
        Dim folder As String = FileUtilities.AcquireApplicationDataFolder()
        If folder = String.Empty Then Return Nothing
        Return Path.Combine(folder, "UserDictionary.txt")
    End Function

    ''' <summary>The dictionary chosen in the options (the default when none is chosen).</summary>
    Private Function GetChosenDictionaryPath() As String
        Dim name As String = DefaultSpellingDictionaryName
        If FormWorkspace.AppSettings IsNot Nothing AndAlso _
                Not String.IsNullOrEmpty(FormWorkspace.AppSettings.SpellingDictionaryName) Then
            name = FormWorkspace.AppSettings.SpellingDictionaryName
        End If
        Return GetSpellingDictionaryPath(name)
    End Function

    ''' <summary>
    ''' Points the spelling dialog at the chosen dictionary and the user dictionary. Returns the
    ''' same dialog, so the caller's WithEvents field keeps its handlers.
    ''' </summary>
    Public Function LoadRapidSpellDialogDictionary(ByVal dialog As RapidSpellDialog) As RapidSpellDialog
        dialog.DictFilePath = GetChosenDictionaryPath()
        dialog.UserDictionaryFile = GetUserDictionaryPath()
        Return dialog
    End Function

    ''' <summary>
    ''' Points the as-you-type checker at the chosen dictionary and the user dictionary. Returns the
    ''' same component.
    ''' </summary>
    Public Function LoadRapidSpellAsYouTypeDictionary(ByVal asYouType As RapidSpellAsYouType) As RapidSpellAsYouType
        asYouType.DictFilePath = GetChosenDictionaryPath()
        asYouType.UserDictionaryFile = GetUserDictionaryPath()
        Return asYouType
    End Function

    ''' <summary>
    ''' (Re)loads the preview checker with the dictionary chosen in the options; called when the
    ''' options are confirmed. Without any installed dictionary the preview checker stays empty.
    ''' </summary>
    Public Sub LoadPreviewSpellChecker()
        Dim checker As New RapidSpellChecker(GetChosenDictionaryPath(), GetUserDictionaryPath())
        Try
            ' Reading the word list here loads the dictionary now rather than at the first check.
            If checker.WordList IsNot Nothing Then m_previewSpellChecker = checker
        Catch ex As FileNotFoundException
            m_previewSpellChecker = Nothing
        End Try
    End Sub

    Private ReadOnly Property PreviewSpellChecker() As RapidSpellChecker
        Get
            If m_previewSpellChecker Is Nothing Then LoadPreviewSpellChecker()
            Return m_previewSpellChecker
        End Get
    End Property

#End Region

#Region " Checking "

    ''' <summary>
    ''' True when the text is worth opening the spelling dialog for: it holds a word the preview
    ''' checker does not know (any text with letters when no dictionary is installed).
    ''' </summary>
    Public Function PreSpellCheck(ByVal text As String) As Boolean
        If Not StringUtilities.HasLetters(text) Then Return False
        Dim checker As RapidSpellChecker = PreviewSpellChecker
        If checker Is Nothing Then Return True
        Return checker.NextBadWord(text, 0) IsNot Nothing
    End Function

#End Region

#Region " Misspellings "

    Private Const Vowels As String = "aeiou"

    ''' <summary>Vowels a speller tends to put in place of each other.</summary>
    Private Function ConfusedVowel(ByVal vowel As Char) As Char
        Select Case vowel
            Case "a"c : Return If(m_random.Next(2) = 0, "e"c, "u"c)
            Case "e"c : Return If(m_random.Next(2) = 0, "i"c, "a"c)
            Case "i"c : Return If(m_random.Next(2) = 0, "e"c, "y"c)
            Case "o"c : Return If(m_random.Next(2) = 0, "u"c, "a"c)
            Case Else : Return If(m_random.Next(2) = 0, "o"c, "e"c)
        End Select
    End Function

    ''' <summary>Letter groups that sound alike and are written one for the other.</summary>
    Private ReadOnly m_soundAlikes As String(,) = {
        {"tion", "sion"}, {"sion", "tion"}, {"ance", "ence"}, {"ence", "ance"}, {"ant", "ent"}, {"ent", "ant"},
        {"able", "ible"}, {"ible", "able"}, {"er", "or"}, {"or", "er"}, {"ph", "f"}, {"f", "ph"},
        {"ck", "k"}, {"c", "k"}, {"k", "c"}, {"ce", "se"}, {"se", "ce"}, {"ie", "ei"}, {"ei", "ie"},
        {"ou", "ow"}, {"ai", "ay"}, {"ee", "ea"}, {"ea", "ee"}, {"y", "ie"}, {"wh", "w"}, {"gh", "f"},
        {"qu", "kw"}, {"x", "ks"}, {"ture", "cher"}, {"ous", "us"}, {"al", "el"}, {"le", "el"}}

    ''' <summary>One typical misspelling of a lower-case word (may return the word unchanged).</summary>
    Private Function MakeMisspelling(ByVal word As String) As String
        If word.Length = 0 Then Return word
        Select Case m_random.Next(8)
            Case 0
                ' doubled letter made single: "committee" -> "comittee"
                Dim doubles As New List(Of Integer)
                For i As Integer = 1 To word.Length - 1
                    If word(i) = word(i - 1) AndAlso Char.IsLetter(word(i)) Then doubles.Add(i)
                Next
                If doubles.Count > 0 Then Return word.Remove(doubles(m_random.Next(doubles.Count)), 1)
            Case 1
                ' single consonant doubled: "occasion" -> "occassion"
                Dim singles As New List(Of Integer)
                For i As Integer = 1 To word.Length - 1
                    If Char.IsLetter(word(i)) AndAlso Vowels.IndexOf(word(i)) < 0 AndAlso word(i) <> word(i - 1) AndAlso _
                            (i + 1 >= word.Length OrElse word(i + 1) <> word(i)) Then singles.Add(i)
                Next
                If singles.Count > 0 Then
                    Dim at As Integer = singles(m_random.Next(singles.Count))
                    Return word.Insert(at, word(at))
                End If
            Case 2
                ' a vowel in place of another: "separate" -> "seperate"
                Dim vowelsAt As New List(Of Integer)
                For i As Integer = 0 To word.Length - 1
                    If Vowels.IndexOf(word(i)) >= 0 Then vowelsAt.Add(i)
                Next
                If vowelsAt.Count > 0 Then
                    Dim at As Integer = vowelsAt(m_random.Next(vowelsAt.Count))
                    Return word.Substring(0, at) & ConfusedVowel(word(at)) & word.Substring(at + 1)
                End If
            Case 3
                ' two neighbouring letters swapped: "friend" -> "freind"
                If word.Length > 2 Then
                    Dim at As Integer = 1 + m_random.Next(word.Length - 2)
                    If word(at) <> word(at + 1) Then
                        Return word.Substring(0, at) & word(at + 1) & word(at) & word.Substring(at + 2)
                    End If
                End If
            Case 4
                ' a letter left out (never the first): "government" -> "goverment"
                If word.Length > 3 Then
                    Return word.Remove(1 + m_random.Next(word.Length - 1), 1)
                End If
            Case 5
                ' silent final e dropped, or one added: "believe" -> "believ", "shop" -> "shope"
                If word.EndsWith("e", StringComparison.Ordinal) AndAlso word.Length > 3 Then
                    Return word.Substring(0, word.Length - 1)
                ElseIf Vowels.IndexOf(word(word.Length - 1)) < 0 Then
                    Return word & "e"
                End If
            Case Else
                ' letters that sound alike: "station" -> "stasion", "phone" -> "fone"
                Dim start As Integer = m_random.Next(m_soundAlikes.GetLength(0))
                For n As Integer = 0 To m_soundAlikes.GetLength(0) - 1
                    Dim k As Integer = (start + n) Mod m_soundAlikes.GetLength(0)
                    Dim at As Integer = word.IndexOf(m_soundAlikes(k, 0), StringComparison.Ordinal)
                    If at >= 0 Then
                        Return word.Substring(0, at) & m_soundAlikes(k, 1) & word.Substring(at + m_soundAlikes(k, 0).Length)
                    End If
                Next
        End Select
        Return word
    End Function

    ''' <summary>Gives <paramref name="changed"/> the capitals of <paramref name="original"/> (all capitals, or a first capital).</summary>
    Private Function MatchCase(ByVal original As String, ByVal changed As String) As String
        If changed.Length = 0 Then Return changed
        If original.Length > 1 AndAlso original = original.ToUpper(Globalization.CultureInfo.CurrentCulture) Then
            Return changed.ToUpper(Globalization.CultureInfo.CurrentCulture)
        End If
        If Char.IsUpper(original(0)) Then
            Return Char.ToUpper(changed(0), Globalization.CultureInfo.CurrentCulture) & changed.Substring(1)
        End If
        Return changed
    End Function

    ''' <summary>
    ''' <paramref name="count"/> different misspellings of a word, each a typical spelling mistake
    ''' (doubled or single letters, confused vowels, swapped or missing letters, sound-alike letter
    ''' groups) that is not itself a word of the dictionary. Capitals follow the word.
    ''' </summary>
    Public Function GetMisspellings(ByVal word As String, ByVal count As Integer) As String()
        Dim results As New List(Of String)
        If word Is Nothing Then word = String.Empty
        Dim lowerWord As String = word.Trim().ToLower(Globalization.CultureInfo.CurrentCulture)
        Dim checker As RapidSpellChecker = PreviewSpellChecker
        Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        seen.Add(lowerWord)

        ' First only single mistakes that are no real word; then two mistakes at once; then
        ' anything that differs, so short words still get their count.
        Dim attempt As Integer = 0
        While results.Count < count AndAlso attempt < 600 AndAlso lowerWord.Length > 0
            Dim candidate As String = MakeMisspelling(lowerWord)
            If attempt >= 200 Then candidate = MakeMisspelling(candidate)
            If Not seen.Contains(candidate) AndAlso candidate.Length > 0 Then
                If attempt >= 400 OrElse checker Is Nothing OrElse Not checker.LookUp(candidate) Then
                    seen.Add(candidate)
                    results.Add(MatchCase(word.Trim(), candidate))
                End If
            End If
            attempt += 1
        End While

        ' a word too short for the rules (e.g. "a") gets letters added
        Dim letters As String = "abcdefghijklmnopqrstuvwxyz"
        While results.Count < count
            Dim candidate As String = lowerWord.Insert(m_random.Next(lowerWord.Length + 1), letters(m_random.Next(letters.Length)))
            If seen.Add(candidate) Then results.Add(MatchCase(If(word.Trim().Length > 0, word.Trim(), candidate), candidate))
        End While
        Return results.ToArray()
    End Function

    ''' <summary>One misspelling of a word (see GetMisspellings).</summary>
    Public Function GetMisspelling(ByVal word As String) As String
        Return GetMisspellings(word, 1)(0)
    End Function

#End Region

#Region " Dictionary of Definitions "

    ''' <summary>Folders searched for the WordNet files, first the program's own.</summary>
    Private ReadOnly m_wordNetFolders As String() = {
        Path.Combine(Application.StartupPath, "WordNet"),
        Path.Combine(Application.StartupPath, "dict"),
        "/usr/share/wordnet"}

    ''' <summary>The WordNet files of each part of speech, in the order its definitions are listed.</summary>
    Private ReadOnly m_partsOfSpeech As String() = {"noun", "verb", "adj", "adv"}

    ''' <summary>Loaded once; the definitions do not change while the program runs.</summary>
    Private m_dictionaryDefinitions As String()()

    ''' <summary>The folder holding the WordNet index.* and data.* files, or Nothing.</summary>
    Private Function FindWordNetFolder() As String
        For Each folder As String In m_wordNetFolders
            If File.Exists(Path.Combine(folder, "index.noun")) AndAlso File.Exists(Path.Combine(folder, "data.noun")) Then
                Return folder
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' All (word, definition) pairs of the dictionary as an array of String(1) {word, definition}:
    ''' words in lower case (spaces for WordNet's underscores), sorted by ordinal comparison of the
    ''' word (as FormDictionaryClues' binary search with "&lt;" needs), the definitions of one word
    ''' next to each other, most common sense first. Empty when WordNet is not installed. The array
    ''' is read once and then shared.
    ''' </summary>
    Public Function LoadDictionaryDefinitions() As String()()
        If m_dictionaryDefinitions IsNot Nothing Then Return m_dictionaryDefinitions
        Dim folder As String = FindWordNetFolder()
        If folder Is Nothing Then Return New String()() {}

        Dim pairs As New List(Of String())
        Dim seen As New HashSet(Of String)(StringComparer.Ordinal)
        ' Latin-1 keeps one character per byte, so the byte offsets of the index fit the text.
        Dim latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
        For Each partOfSpeech As String In m_partsOfSpeech
            Dim indexPath As String = Path.Combine(folder, "index." & partOfSpeech)
            Dim dataPath As String = Path.Combine(folder, "data." & partOfSpeech)
            If Not File.Exists(indexPath) OrElse Not File.Exists(dataPath) Then Continue For
            Dim data As String = File.ReadAllText(dataPath, latin1)
            Dim glosses As New Dictionary(Of Integer, String)

            For Each line As String In File.ReadLines(indexPath, latin1)
                ' license lines start with spaces
                If line.Length = 0 OrElse line(0) = " "c Then Continue For
                Dim fields() As String = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim synsetCount As Integer
                If fields.Length < 4 OrElse Not Integer.TryParse(fields(2), synsetCount) Then Continue For
                Dim word As String = fields(0).Replace("_"c, " "c).ToLowerInvariant()
                For i As Integer = fields.Length - synsetCount To fields.Length - 1
                    Dim offset As Integer
                    If i < 0 OrElse Not Integer.TryParse(fields(i), offset) Then Continue For
                    Dim definition As String = Nothing
                    If Not glosses.TryGetValue(offset, definition) Then
                        definition = ReadDefinition(data, offset)
                        glosses(offset) = definition
                    End If
                    If definition.Length > 0 AndAlso seen.Add(word & ControlChars.Tab & definition) Then
                        pairs.Add(New String() {word, definition})
                    End If
                Next
            Next
        Next

        ' OrderBy is stable, so each word keeps its senses in WordNet's order.
        m_dictionaryDefinitions = pairs.OrderBy(Function(pair) pair(0), StringComparer.Ordinal).ToArray()
        Return m_dictionaryDefinitions
    End Function

    ''' <summary>
    ''' The definition of the synset at a byte offset of a data file: the gloss after "|" without
    ''' its quoted examples, e.g. "a domesticated carnivorous mammal ...".
    ''' </summary>
    Private Function ReadDefinition(ByVal data As String, ByVal offset As Integer) As String
        If offset < 0 OrElse offset >= data.Length Then Return String.Empty
        Dim lineEnd As Integer = data.IndexOf(ControlChars.Lf, offset)
        If lineEnd < 0 Then lineEnd = data.Length
        Dim bar As Integer = data.IndexOf("|"c, offset, lineEnd - offset)
        If bar < 0 Then Return String.Empty
        Dim gloss As String = data.Substring(bar + 1, lineEnd - bar - 1).Trim()
        Dim example As Integer = gloss.IndexOf("; """, StringComparison.Ordinal)
        If example >= 0 Then gloss = gloss.Substring(0, example)
        If gloss.StartsWith("""", StringComparison.Ordinal) Then Return String.Empty
        Return gloss.TrimEnd(";"c, " "c)
    End Function

#End Region

End Module
