' Stand-in for Keyoti RapidSpell (namespace Keyoti.RapidSpell.Common): the word splitter the
' spell checkers here share. Splits text into words (letters and digits, with apostrophes inside a
' word kept), treating a whole web or e-mail address as one token.

Namespace Global.Keyoti.RapidSpell.Common

    ''' <summary>One word of a text: where it starts, how long it is, and whether it is an address.</summary>
    Public Class TextWord
        Public Sub New(ByVal start As Integer, ByVal text As String, ByVal isAddress As Boolean)
            Me.Start = start
            Me.Text = text
            Me.IsAddress = isAddress
        End Sub

        Public ReadOnly Property Start As Integer
        Public ReadOnly Property Text As String
        Public ReadOnly Property IsAddress As Boolean

        Public ReadOnly Property Length As Integer
            Get
                Return Text.Length
            End Get
        End Property

        Public ReadOnly Property [End] As Integer
            Get
                Return Start + Text.Length
            End Get
        End Property
    End Class

    Public NotInheritable Class WordParser

        Private Sub New()
        End Sub

        Private Shared Function IsApostrophe(ByVal c As Char) As Boolean
            Return c = "'"c OrElse c = ChrW(&H2019)
        End Function

        ''' <summary>True for a chunk such as "www.x.org", "http://x" or "a@b.com".</summary>
        Public Shared Function IsAddress(ByVal chunk As String) As Boolean
            If String.IsNullOrEmpty(chunk) Then Return False
            Dim c As String = chunk.ToLowerInvariant()
            If c.Contains("://") OrElse c.StartsWith("www.", StringComparison.Ordinal) Then Return True
            Dim at As Integer = c.IndexOf("@"c)
            Return at > 0 AndAlso c.IndexOf("."c, at) > at + 1
        End Function

        ''' <summary>Every word of the text, in order, starting the search at <paramref name="fromIndex"/>.</summary>
        Public Shared Function GetWords(ByVal text As String, Optional ByVal fromIndex As Integer = 0) As List(Of TextWord)
            Dim words As New List(Of TextWord)
            If String.IsNullOrEmpty(text) Then Return words
            Dim i As Integer = Math.Max(0, fromIndex)
            ' a start inside a chunk moves back to the chunk's start, so a word is never cut
            While i > 0 AndAlso i < text.Length AndAlso Not Char.IsWhiteSpace(text(i - 1))
                i -= 1
            End While
            While i < text.Length
                If Char.IsWhiteSpace(text(i)) Then
                    i += 1
                    Continue While
                End If
                ' a chunk runs to the next white space
                Dim chunkStart As Integer = i
                While i < text.Length AndAlso Not Char.IsWhiteSpace(text(i))
                    i += 1
                End While
                Dim chunk As String = text.Substring(chunkStart, i - chunkStart)
                Dim trimmed As String = chunk.TrimEnd("."c, ","c, ";"c, ":"c, "!"c, "?"c, ")"c, "]"c, """"c, "'"c)
                Dim lead As Integer = trimmed.Length - trimmed.TrimStart("("c, "["c, """"c, "'"c, "<"c).Length
                If IsAddress(trimmed.Substring(lead)) Then
                    words.Add(New TextWord(chunkStart + lead, trimmed.Substring(lead), True))
                    Continue While
                End If
                AddWordsOfChunk(chunk, chunkStart, words)
            End While
            Return words
        End Function

        Private Shared Sub AddWordsOfChunk(ByVal chunk As String, ByVal offset As Integer, ByVal words As List(Of TextWord))
            Dim j As Integer = 0
            While j < chunk.Length
                If Not Char.IsLetterOrDigit(chunk(j)) Then
                    j += 1
                    Continue While
                End If
                Dim s As Integer = j
                While j < chunk.Length
                    If Char.IsLetterOrDigit(chunk(j)) Then
                        j += 1
                    ElseIf IsApostrophe(chunk(j)) AndAlso j + 1 < chunk.Length AndAlso Char.IsLetter(chunk(j + 1)) AndAlso j > s Then
                        j += 1
                    Else
                        Exit While
                    End If
                End While
                words.Add(New TextWord(offset + s, chunk.Substring(s, j - s), False))
            End While
        End Sub

        ''' <summary>The word that holds (or touches) the caret position, or Nothing.</summary>
        Public Shared Function GetWordAt(ByVal text As String, ByVal position As Integer) As TextWord
            If String.IsNullOrEmpty(text) Then Return Nothing
            For Each w As TextWord In GetWords(text, Math.Max(0, Math.Min(position, text.Length) - 1))
                If position >= w.Start AndAlso position <= w.End Then Return w
                If w.Start > position Then Exit For
            Next
            Return Nothing
        End Function

    End Class

End Namespace
