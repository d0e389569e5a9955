Imports System.Globalization
Imports System.Text

Namespace TextActivities
    ''' <summary>
    ''' A word of a passage: where it starts in the plain text and how many characters it has.
    ''' </summary>
    Friend Structure TextWord
        Public Start As Integer
        Public Length As Integer

        Public Sub New(ByVal start As Integer, ByVal length As Integer)
            Me.Start = start
            Me.Length = length
        End Sub
    End Structure

    ''' <summary>
    ''' Words of a passage and the lists of numbers the text activities keep in their settings.
    ''' </summary>
    Friend Module TextWords

        ''' <summary>
        ''' Letters and digits make words; an apostrophe or a hyphen belongs to a word only between
        ''' two such characters ("don't", "yellowish-gray").
        ''' </summary>
        Friend Function FindWords(ByVal text As String) As List(Of TextWord)
            Dim words As New List(Of TextWord)
            If text Is Nothing Then Return words
            Dim i As Integer
            Do While i < text.Length
                If Char.IsLetterOrDigit(text(i)) Then
                    Dim start As Integer = i
                    Do While i < text.Length
                        If Char.IsLetterOrDigit(text(i)) Then
                            i += 1
                        ElseIf IsJoiner(text(i)) AndAlso i + 1 < text.Length AndAlso Char.IsLetterOrDigit(text(i + 1)) Then
                            i += 1
                        Else
                            Exit Do
                        End If
                    Loop
                    words.Add(New TextWord(start, i - start))
                Else
                    i += 1
                End If
            Loop
            Return words
        End Function

        Friend Function IsJoiner(ByVal c As Char) As Boolean
            Return c = "'"c OrElse c = ChrW(&H2019) OrElse c = "-"c
        End Function

        ''' <summary>
        ''' "3,7,12" for the numbers 3, 7 and 12.
        ''' </summary>
        Friend Function JoinNumbers(ByVal numbers As IEnumerable(Of Integer)) As String
            Dim result As New StringBuilder
            For Each number As Integer In numbers
                If result.Length > 0 Then result.Append(","c)
                result.Append(number.ToString(CultureInfo.InvariantCulture))
            Next
            Return result.ToString
        End Function

        ''' <summary>
        ''' The numbers of a list written by JoinNumbers; parts that are not numbers are passed over.
        ''' </summary>
        Friend Function SplitNumbers(ByVal list As String) As List(Of Integer)
            Dim numbers As New List(Of Integer)
            If String.IsNullOrEmpty(list) Then Return numbers
            For Each part As String In list.Split(","c)
                Dim number As Integer
                If Integer.TryParse(part.Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, number) Then numbers.Add(number)
            Next
            Return numbers
        End Function

    End Module
End Namespace
