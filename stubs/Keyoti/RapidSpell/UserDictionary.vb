' Stand-in for Keyoti RapidSpell (namespace Keyoti.RapidSpell.Dictionary): the user dictionary, the
' words a user has added with "Add". Kept as a plain UTF-8 text file, one word a line; components
' given the same file share one word set.

Imports System.IO

Namespace Global.Keyoti.RapidSpell.Dictionary

    Public Class UserDictionary

        Private Shared ReadOnly s_open As New Dictionary(Of String, UserDictionary)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly s_lock As New Object()

        Private ReadOnly m_filePath As String
        Private ReadOnly m_words As New HashSet(Of String)(StringComparer.Ordinal)

        Private Sub New(ByVal filePath As String)
            m_filePath = filePath
            If Not String.IsNullOrEmpty(filePath) AndAlso File.Exists(filePath) Then
                For Each line As String In File.ReadAllLines(filePath, System.Text.Encoding.UTF8)
                    If line.Trim().Length > 0 Then m_words.Add(line.Trim())
                Next
            End If
        End Sub

        ''' <summary>The dictionary kept in the file (Nothing or "" = one kept only in memory).</summary>
        Public Shared Function Open(ByVal filePath As String) As UserDictionary
            Dim key As String = If(filePath, String.Empty)
            SyncLock s_lock
                Dim d As UserDictionary = Nothing
                If Not s_open.TryGetValue(key, d) Then
                    d = New UserDictionary(key)
                    s_open(key) = d
                End If
                Return d
            End SyncLock
        End Function

        Public ReadOnly Property FilePath As String
            Get
                Return m_filePath
            End Get
        End Property

        Public ReadOnly Property Words As ICollection(Of String)
            Get
                Return m_words
            End Get
        End Property

        ''' <summary>True if the word (or its lower-case form) was added.</summary>
        Public Function Contains(ByVal word As String) As Boolean
            If String.IsNullOrEmpty(word) Then Return False
            Return m_words.Contains(word) OrElse m_words.Contains(word.ToLowerInvariant())
        End Function

        Public Sub Add(ByVal word As String)
            If String.IsNullOrEmpty(word) OrElse Not m_words.Add(word) Then Return
            If m_filePath.Length > 0 Then
                Dim folder As String = Path.GetDirectoryName(m_filePath)
                If Not String.IsNullOrEmpty(folder) Then Directory.CreateDirectory(folder)
                File.AppendAllText(m_filePath, word & Environment.NewLine, System.Text.Encoding.UTF8)
            End If
        End Sub

        Public Sub Remove(ByVal word As String)
            If String.IsNullOrEmpty(word) OrElse Not m_words.Remove(word) Then Return
            If m_filePath.Length > 0 Then
                Dim lines As New List(Of String)(m_words)
                File.WriteAllLines(m_filePath, lines.ToArray(), System.Text.Encoding.UTF8)
            End If
        End Sub

    End Class

End Namespace
