Namespace Miscellaneous

    ''' <summary>
    ''' The words the Boggle solver accepts: lower-case words of 3 to 17 letters a to z with a
    ''' vowel, grouped by first letter in DictTable, each group sorted so that prefixes can be
    ''' looked up. The words come from the first word list found among WordListPaths (one word a
    ''' line; a Hunspell .dic file also serves, its affix flags being dropped). Words with capitals
    ''' (names), apostrophes or other letters are left out.
    ''' </summary>
    Partial Public Class BoggleDictionary

        Private Shared ReadOnly WordListPaths() As String = { _
            "/usr/share/dict/words", _
            "/usr/share/dict/american-english", _
            "/usr/share/dict/british-english", _
            "/usr/share/hunspell/en_US.dic", _
            "/usr/share/myspell/en_US.dic"}

        Private Shared s_default As BoggleDictionary
        Private Shared ReadOnly s_lock As New Object

        Private ReadOnly m_dictTable As New SortedDictionary(Of Char, List(Of String))

        ''' <summary>
        ''' Words by first letter, each list in ordinal order.
        ''' </summary>
        Friend ReadOnly Property DictTable() As SortedDictionary(Of Char, List(Of String))
            Get
                Return m_dictTable
            End Get
        End Property

        Public Sub New(ByVal words As IEnumerable(Of String))
            If words IsNot Nothing Then
                For Each word As String In words
                    Add(word)
                Next
            End If
            For Each group As List(Of String) In m_dictTable.Values
                group.Sort(StringComparer.Ordinal)
                ' Duplicates (e.g. a word listed twice) are dropped.
                For i As Integer = group.Count - 1 To 1 Step -1
                    If group(i) = group(i - 1) Then group.RemoveAt(i)
                Next
            Next
        End Sub

        ''' <summary>
        ''' The dictionary read from the first word list found; it is read once and then shared.
        ''' With no list on the machine the dictionary is empty.
        ''' </summary>
        Public Shared ReadOnly Property DefaultDictionary() As BoggleDictionary
            Get
                SyncLock s_lock
                    If s_default Is Nothing Then s_default = New BoggleDictionary(ReadWordList())
                    Return s_default
                End SyncLock
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Dim total As Integer
                For Each group As List(Of String) In m_dictTable.Values
                    total += group.Count
                Next
                Return total
            End Get
        End Property

        Public Function Contains(ByVal word As String) As Boolean
            If String.IsNullOrEmpty(word) Then Return False
            Dim group As List(Of String) = Nothing
            If Not m_dictTable.TryGetValue(word(0), group) Then Return False
            Return group.BinarySearch(word, StringComparer.Ordinal) >= 0
        End Function

        ''' <summary>
        ''' True when some word starts with prefix (the word itself included).
        ''' </summary>
        Public Function IsPrefix(ByVal prefix As String) As Boolean
            If String.IsNullOrEmpty(prefix) Then Return True
            Dim group As List(Of String) = Nothing
            If Not m_dictTable.TryGetValue(prefix(0), group) Then Return False
            Dim index As Integer = group.BinarySearch(prefix, StringComparer.Ordinal)
            If index >= 0 Then Return True
            ' Not found: the first word after the prefix is the only one that can start with it.
            index = Not index
            Return index < group.Count AndAlso group(index).StartsWith(prefix, StringComparison.Ordinal)
        End Function

        Private Sub Add(ByVal word As String)
            If word Is Nothing Then Return
            word = word.Trim
            ' Hunspell lists carry affix flags after a slash.
            Dim slash As Integer = word.IndexOf("/"c)
            If slash >= 0 Then word = word.Substring(0, slash)
            If word.Length < 3 OrElse word.Length > 17 Then Return
            For Each c As Char In word
                If c < "a"c OrElse c > "z"c Then Return
            Next
            ' Abbreviations such as "tsp" have no vowel.
            If word.IndexOfAny("aeiouy".ToCharArray) < 0 Then Return
            Dim group As List(Of String) = Nothing
            If Not m_dictTable.TryGetValue(word(0), group) Then
                group = New List(Of String)
                m_dictTable.Add(word(0), group)
            End If
            group.Add(word)
        End Sub

        Private Shared Function ReadWordList() As IEnumerable(Of String)
            For Each path As String In WordListPaths
                If System.IO.File.Exists(path) Then
                    Try
                        Return System.IO.File.ReadAllLines(path, System.Text.Encoding.UTF8)
                    Catch ex As System.IO.IOException
                    Catch ex As UnauthorizedAccessException
                    End Try
                End If
            Next
            Return New String() {}
        End Function

    End Class

End Namespace
