' Stand-in for Keyoti Thesaurus's engine (Thesaurus.ThesaurusEngine) and its Model.Term. The
' meanings and synonyms come from an OpenOffice/MyThes thesaurus (th_xx_v2.idx + .dat), e.g.
' Debian's mythes-en-us in /usr/share/mythes.

Imports System.IO
Imports System.Text

Namespace Global.Keyoti.Thesaurus.Model

    ''' <summary>One meaning of a looked-up word: the meaning, its part of speech and its synonyms.</summary>
    Public Class Term
        Public Sub New(ByVal value As String, ByVal wordType As String, ByVal synonyms As ArrayList)
            Me.Value = value
            Me.WordType = wordType
            Me.Synonyms = synonyms
        End Sub

        ''' <summary>The meaning (the first word of the MyThes sense line).</summary>
        Public Property Value As String
        ''' <summary>Part of speech: "Noun", "Verb", "Adjective" or "Adverb".</summary>
        Public Property WordType As String
        ''' <summary>The synonyms (strings) of this meaning.</summary>
        Public Property Synonyms As ArrayList

        Public Overrides Function ToString() As String
            Return Value & " (" & WordType.ToLowerInvariant() & ")"
        End Function
    End Class

End Namespace

Namespace Global.Keyoti.Thesaurus

    Public Class ThesaurusEngine

        Private Shared ReadOnly s_folders As String() = {
            Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Thesaurus"),
            AppDomain.CurrentDomain.BaseDirectory,
            "/usr/share/mythes",
            "/usr/share/myspell/dicts"}

        Private Shared ReadOnly s_indexes As New Dictionary(Of String, Dictionary(Of String, Long))(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly s_lock As New Object()

        ''' <summary>The thesaurus index file (.idx, its .dat beside it). Nothing = th_en_US_v2 from the usual folders.</summary>
        Public Property IndexFilePath As String

        Public Shared Function DefaultIndexPath() As String
            For Each folder As String In s_folders
                For Each name As String In New String() {"th_en_US_v2.idx", "th_en_US_new.idx", "th_en_US.idx"}
                    Dim p As String = Path.Combine(folder, name)
                    If File.Exists(p) AndAlso File.Exists(Path.ChangeExtension(p, ".dat")) Then Return p
                Next
            Next
            Return Nothing
        End Function

        Private Function ResolvedIndexPath() As String
            If Not String.IsNullOrEmpty(IndexFilePath) AndAlso File.Exists(IndexFilePath) Then Return IndexFilePath
            Dim p As String = DefaultIndexPath()
            If p Is Nothing Then Throw New FileNotFoundException("No MyThes thesaurus (th_en_US_v2.idx/.dat) found; install mythes-en-us.", "th_en_US_v2.idx")
            Return p
        End Function

        ''' <summary>word -> byte offset of its entry in the .dat file (read once per file).</summary>
        Private Function Index(ByVal idxPath As String) As Dictionary(Of String, Long)
            SyncLock s_lock
                Dim map As Dictionary(Of String, Long) = Nothing
                If s_indexes.TryGetValue(idxPath, map) Then Return map
                map = New Dictionary(Of String, Long)(StringComparer.OrdinalIgnoreCase)
                Using reader As New StreamReader(idxPath, Encoding.UTF8)
                    reader.ReadLine() ' encoding
                    reader.ReadLine() ' entry count
                    Dim line As String = reader.ReadLine()
                    While line IsNot Nothing
                        Dim bar As Integer = line.LastIndexOf("|"c)
                        Dim offset As Long
                        If bar > 0 AndAlso Long.TryParse(line.Substring(bar + 1), offset) Then
                            Dim key As String = line.Substring(0, bar)
                            If Not map.ContainsKey(key) Then map.Add(key, offset)
                        End If
                        line = reader.ReadLine()
                    End While
                End Using
                s_indexes(idxPath) = map
                Return map
            End SyncLock
        End Function

        ''' <summary>The entry word the thesaurus has for <paramref name="word"/>: itself, or a plain form of it (runs -> run).</summary>
        Private Shared Function FindEntry(ByVal map As Dictionary(Of String, Long), ByVal word As String) As String
            If map.ContainsKey(word) Then Return word
            Dim w As String = word.ToLowerInvariant()
            Dim rules As String(,) = {{"ies", "y"}, {"ves", "f"}, {"ses", "s"}, {"xes", "x"}, {"zes", "z"}, {"ches", "ch"}, {"shes", "sh"},
                                      {"men", "man"}, {"s", ""}, {"ied", "y"}, {"ed", "e"}, {"ed", ""}, {"ing", "e"}, {"ing", ""},
                                      {"ier", "y"}, {"iest", "y"}, {"er", ""}, {"est", ""}, {"er", "e"}, {"est", "e"}, {"ly", ""}}
            For i As Integer = 0 To rules.GetUpperBound(0)
                Dim suffix As String = rules(i, 0)
                If w.Length > suffix.Length + 1 AndAlso w.EndsWith(suffix, StringComparison.Ordinal) Then
                    Dim stem As String = w.Substring(0, w.Length - suffix.Length) & rules(i, 1)
                    If map.ContainsKey(stem) Then Return stem
                    ' running -> runn -> run
                    If rules(i, 1).Length = 0 AndAlso stem.Length > 2 AndAlso stem(stem.Length - 1) = stem(stem.Length - 2) AndAlso map.ContainsKey(stem.Substring(0, stem.Length - 1)) Then
                        Return stem.Substring(0, stem.Length - 1)
                    End If
                End If
            Next
            Return Nothing
        End Function

        Private Shared Function PartOfSpeech(ByVal tag As String) As String
            Select Case tag.Trim("("c, ")"c, " "c).ToLowerInvariant()
                Case "noun", "n" : Return "Noun"
                Case "verb", "v" : Return "Verb"
                Case "adj", "a", "adjective" : Return "Adjective"
                Case "adv", "r", "adverb" : Return "Adverb"
                Case Else : Return tag.Trim("("c, ")"c, " "c)
            End Select
        End Function

        ''' <summary>"glad (similar term)" -> "glad"; Nothing for an antonym.</summary>
        Private Shared Function CleanSynonym(ByVal entry As String) As String
            Dim s As String = entry.Trim()
            Dim paren As Integer = s.LastIndexOf(" (", StringComparison.Ordinal)
            If paren > 0 AndAlso s.EndsWith(")", StringComparison.Ordinal) Then
                If s.Substring(paren).IndexOf("antonym", StringComparison.OrdinalIgnoreCase) >= 0 Then Return Nothing
                s = s.Substring(0, paren).Trim()
            End If
            Return s
        End Function

        ''' <summary>The meanings (Model.Term) of a word, each with its synonyms; empty when the word is unknown.</summary>
        Public Function GetMatchingTerms(ByVal word As String) As ArrayList
            Dim terms As New ArrayList()
            If word Is Nothing OrElse word.Trim().Length = 0 Then Return terms
            Dim idxPath As String = ResolvedIndexPath()
            Dim map As Dictionary(Of String, Long) = Index(idxPath)
            Dim entry As String = FindEntry(map, word.Trim())
            If entry Is Nothing Then Return terms

            Using stream As New FileStream(Path.ChangeExtension(idxPath, ".dat"), FileMode.Open, FileAccess.Read, FileShare.Read)
                stream.Seek(map(entry), SeekOrigin.Begin)
                Using reader As New StreamReader(stream, Encoding.UTF8)
                    Dim head As String = reader.ReadLine()
                    Dim count As Integer = 0
                    If head Is Nothing OrElse Not Integer.TryParse(head.Substring(head.LastIndexOf("|"c) + 1), count) Then Return terms
                    For i As Integer = 1 To count
                        Dim line As String = reader.ReadLine()
                        If line Is Nothing Then Exit For
                        Dim parts() As String = line.Split("|"c)
                        If parts.Length < 2 Then Continue For
                        Dim synonyms As New ArrayList()
                        For p As Integer = 1 To parts.Length - 1
                            Dim synonym As String = CleanSynonym(parts(p))
                            If Not String.IsNullOrEmpty(synonym) AndAlso Not synonyms.Contains(synonym) AndAlso
                               Not String.Equals(synonym, entry, StringComparison.OrdinalIgnoreCase) Then
                                synonyms.Add(synonym)
                            End If
                        Next
                        Dim meaning As String = CleanSynonym(parts(1))
                        If String.IsNullOrEmpty(meaning) Then meaning = entry
                        terms.Add(New Model.Term(meaning, PartOfSpeech(parts(0)), synonyms))
                    Next
                End Using
            End Using
            Return terms
        End Function

    End Class

End Namespace
