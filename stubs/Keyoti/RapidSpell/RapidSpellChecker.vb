' Stand-in for Keyoti RapidSpell's checking engine (Keyoti.RapidSpell.RapidSpellChecker). The real
' work is handed on to WeCantSpell.Hunspell (NuGet) with a Hunspell dictionary (.dic + .aff, e.g.
' Debian's hunspell-en-us in /usr/share/hunspell). RapidSpellDialog, RapidSpellAsYouType and the
' program's SpellingUtilities all check through this class.

Imports System.IO
Imports Keyoti.RapidSpell.Common
Imports Keyoti.RapidSpell.Dictionary
Imports WeCantSpell.Hunspell

Namespace Global.Keyoti.RapidSpell

    Public Class RapidSpellChecker

        ''' <summary>Folders searched for a dictionary when none is named.</summary>
        Private Shared ReadOnly s_dictionaryFolders As String() = {
            Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dictionaries"),
            AppDomain.CurrentDomain.BaseDirectory,
            "/usr/share/hunspell",
            "/usr/share/myspell",
            "/usr/share/myspell/dicts"}

        Private Shared ReadOnly s_wordLists As New Dictionary(Of String, WordList)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly s_lock As New Object()

        Public Sub New()
        End Sub

        Public Sub New(ByVal dictFilePath As String, ByVal userDictionaryFile As String)
            Me.DictFilePath = dictFilePath
            Me.UserDictionaryFile = userDictionaryFile
        End Sub

#Region " Settings "

        ''' <summary>Path of the Hunspell .dic file (its .aff beside it). Nothing = en_US from the usual folders.</summary>
        Public Property DictFilePath As String
        ''' <summary>Text file of the user's added words. Nothing = kept in memory only.</summary>
        Public Property UserDictionaryFile As String
        Public Property IgnoreWordsWithDigits As Boolean = True
        Public Property IgnoreURLsAndEmailAddresses As Boolean = True
        ''' <summary>Ignore words written all in capitals.</summary>
        Public Property IgnoreCapitalizedWords As Boolean
        ''' <summary>Accept a word in any mix of cases when its lower-case form is known.</summary>
        Public Property AllowAnyCase As Boolean
        Public Property IncludeUserDictionaryInSuggestions As Boolean
        Public Property MaximumSuggestions As Integer = 10

#End Region

#Region " Dictionaries "

        ''' <summary>The .dic files found in the usual folders (full paths; each has its .aff beside it).</summary>
        Public Shared Function FindDictionaryFiles() As List(Of String)
            Dim found As New List(Of String)
            Dim names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each folder As String In s_dictionaryFolders
                If Not Directory.Exists(folder) Then Continue For
                For Each dic As String In Directory.GetFiles(folder, "*.dic")
                    If File.Exists(Path.ChangeExtension(dic, ".aff")) AndAlso names.Add(Path.GetFileNameWithoutExtension(dic)) Then
                        found.Add(dic)
                    End If
                Next
            Next
            Return found
        End Function

        ''' <summary>The en_US dictionary, else the first one found, else Nothing.</summary>
        Public Shared Function DefaultDictionaryPath() As String
            Dim all As List(Of String) = FindDictionaryFiles()
            For Each dic As String In all
                If String.Equals(Path.GetFileNameWithoutExtension(dic), "en_US", StringComparison.OrdinalIgnoreCase) Then Return dic
            Next
            If all.Count > 0 Then Return all(0)
            Return Nothing
        End Function

        Private Function ResolvedDictionaryPath() As String
            If Not String.IsNullOrEmpty(DictFilePath) AndAlso File.Exists(DictFilePath) Then Return DictFilePath
            Dim fallback As String = DefaultDictionaryPath()
            If fallback Is Nothing Then
                Throw New FileNotFoundException("No Hunspell dictionary (.dic/.aff) found; install hunspell-en-us.", If(DictFilePath, "en_US.dic"))
            End If
            Return fallback
        End Function

        ''' <summary>The loaded Hunspell word list (loaded once per file and shared).</summary>
        Public ReadOnly Property WordList As WordList
            Get
                Dim dic As String = ResolvedDictionaryPath()
                SyncLock s_lock
                    Dim list As WordList = Nothing
                    If Not s_wordLists.TryGetValue(dic, list) Then
                        list = WordList.CreateFromFiles(dic, Path.ChangeExtension(dic, ".aff"))
                        s_wordLists(dic) = list
                    End If
                    Return list
                End SyncLock
            End Get
        End Property

        Public ReadOnly Property UserDictionary As UserDictionary
            Get
                Return UserDictionary.Open(UserDictionaryFile)
            End Get
        End Property

#End Region

#Region " Checking "

        Private Shared Function Normalize(ByVal word As String) As String
            Return word.Replace(ChrW(&H2019), "'"c)
        End Function

        ''' <summary>True if the settings say the word is not to be checked at all.</summary>
        Public Function IsIgnorable(ByVal word As TextWord) As Boolean
            If word.IsAddress Then Return IgnoreURLsAndEmailAddresses
            Return IsIgnorable(word.Text)
        End Function

        Public Function IsIgnorable(ByVal word As String) As Boolean
            If String.IsNullOrEmpty(word) Then Return True
            Dim hasLetter As Boolean = False
            Dim hasDigit As Boolean = False
            Dim hasLower As Boolean = False
            For Each c As Char In word
                If Char.IsLetter(c) Then hasLetter = True
                If Char.IsDigit(c) Then hasDigit = True
                If Char.IsLower(c) Then hasLower = True
            Next
            If Not hasLetter Then Return True
            If hasDigit AndAlso IgnoreWordsWithDigits Then Return True
            If IgnoreURLsAndEmailAddresses AndAlso WordParser.IsAddress(word) Then Return True
            If IgnoreCapitalizedWords AndAlso Not hasLower AndAlso word.Length > 1 Then Return True
            Return False
        End Function

        ''' <summary>True if the word is spelt right (in the dictionary or the user dictionary).</summary>
        Public Function LookUp(ByVal word As String) As Boolean
            If String.IsNullOrEmpty(word) Then Return True
            Dim w As String = Normalize(word)
            If UserDictionary.Contains(w) Then Return True
            Dim list As WordList = Me.WordList
            If list.Check(w) Then Return True
            If AllowAnyCase AndAlso list.Check(w.ToLowerInvariant()) Then Return True
            Return False
        End Function

        ''' <summary>Suggested corrections, best first (at most MaximumSuggestions): Hunspell's
        ''' suggestions ranked by how close they are to the word (see Closeness).</summary>
        Public Function FindSuggestions(ByVal word As String) As ArrayList
            Dim result As New ArrayList()
            If String.IsNullOrEmpty(word) Then Return result
            Dim w As String = Normalize(word)
            Dim candidates As New List(Of String)
            If IncludeUserDictionaryInSuggestions Then
                For Each userWord As String In UserDictionary.Words
                    If Closeness(w, userWord) <= 2 Then candidates.Add(userWord)
                Next
            End If
            For Each suggestion As String In Me.WordList.Suggest(w)
                If Not candidates.Contains(suggestion) Then candidates.Add(suggestion)
            Next
            ' stable order: closeness, then same first letter, then the order Hunspell gave
            Dim ranked As New List(Of KeyValuePair(Of Single, Integer))
            For i As Integer = 0 To candidates.Count - 1
                Dim score As Single = Closeness(w, candidates(i))
                If Char.ToLowerInvariant(candidates(i)(0)) <> Char.ToLowerInvariant(w(0)) Then score += 0.25F
                ranked.Add(New KeyValuePair(Of Single, Integer)(score, i))
            Next
            ranked.Sort(Function(a, b) If(a.Key = b.Key, a.Value.CompareTo(b.Value), a.Key.CompareTo(b.Key)))
            For Each entry As KeyValuePair(Of Single, Integer) In ranked
                result.Add(candidates(entry.Value))
                If result.Count >= MaximumSuggestions Then Exit For
            Next
            Return result
        End Function

        ''' <summary>The first word at or after <paramref name="fromIndex"/> that is misspelt and not ignorable, or Nothing.</summary>
        Public Function NextBadWord(ByVal text As String, ByVal fromIndex As Integer, Optional ByVal skip As ICollection(Of String) = Nothing) As TextWord
            For Each w As TextWord In WordParser.GetWords(text, fromIndex)
                If w.Start < fromIndex Then Continue For
                If IsIgnorable(w) Then Continue For
                If skip IsNot Nothing AndAlso skip.Contains(w.Text) Then Continue For
                If Not LookUp(w.Text) Then Return w
            Next
            Return Nothing
        End Function

        ''' <summary>Adds a word to the user dictionary (and its file).</summary>
        Public Sub AddWord(ByVal word As String)
            UserDictionary.Add(Normalize(word))
        End Sub

        ''' <summary>
        ''' Edit distance between a misspelling and a candidate (case ignored) where the usual
        ''' slips cost half: two letters swapped, a letter doubled or a double letter made single.
        ''' A candidate split into two words costs half more.
        ''' </summary>
        Private Shared Function Closeness(ByVal misspelt As String, ByVal candidate As String) As Single
            Dim a As String = misspelt.ToLowerInvariant()
            Dim b As String = candidate.ToLowerInvariant()
            Dim d(a.Length, b.Length) As Single
            For i As Integer = 0 To a.Length : d(i, 0) = i : Next
            For j As Integer = 0 To b.Length : d(0, j) = j : Next
            For i As Integer = 1 To a.Length
                For j As Integer = 1 To b.Length
                    Dim substitute As Single = d(i - 1, j - 1) + If(a(i - 1) = b(j - 1), 0.0F, 1.0F)
                    ' a letter of the misspelling left out of the candidate; half when it doubled its neighbour
                    Dim delete As Single = d(i - 1, j) + If(i > 1 AndAlso a(i - 1) = a(i - 2), 0.5F, 1.0F)
                    ' a letter missing from the misspelling; half when the candidate doubles it
                    Dim insert As Single = d(i, j - 1) + If(j > 1 AndAlso b(j - 1) = b(j - 2), 0.5F, 1.0F)
                    Dim best As Single = Math.Min(substitute, Math.Min(delete, insert))
                    If i > 1 AndAlso j > 1 AndAlso a(i - 1) = b(j - 2) AndAlso a(i - 2) = b(j - 1) Then
                        best = Math.Min(best, d(i - 2, j - 2) + 0.5F)
                    End If
                    d(i, j) = best
                Next
            Next
            Dim score As Single = d(a.Length, b.Length)
            If (b.Contains(" ") OrElse b.Contains("-")) AndAlso Not (a.Contains(" ") OrElse a.Contains("-")) Then score += 0.5F
            Return score
        End Function

#End Region

    End Class

End Namespace
