Namespace TextActivities
    ''' <summary>
    ''' Punctuation practice. The worksheet shows the passage with its punctuation taken out, and
    ''' pupils put it back. The answer key shows the whole passage with the punctuation marks in the
    ''' key colour. A hyphen that joins two parts of a word stays in the worksheet.
    ''' </summary>
    Public Class Punctuation
        Inherits TextPassageActivity

        Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
            GetInitialProperties(propGrid)
            GetFinalProperties(propGrid)
        End Sub

        Public Sub New()
            ElementName = "TextActivities.Punctuation"
            Name = "Punctuation Practice"

            Instructions.MyText = "All the punctuation has been taken out of the text below. Read the text carefully and put back the missing punctuation marks: periods, commas, question marks, quotation marks and the rest."
        End Sub

#Region " Exercise Set Generate Update "

        ''' <summary>
        ''' The texts are not saved; they are made again from the passage, which gives the same
        ''' result.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            GenerateNewData()
            MyBase.SetupAfterOpen()
        End Sub

#End Region

#Region " Content Generation "

        ''' <summary>
        ''' The worksheet keeps every character that is not a punctuation mark; the key keeps them
        ''' all, the marks as key characters.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            Dim source As RichText = RichTextUtilities.ProcessText(MyRtfText)
            Dim worksheet As New RichText
            Dim answerKey As New RichText

            For i As Integer = 0 To source.Characters.Count - 1
                Dim character As RichTextCharacter = source.Characters(i)
                Dim keyCharacter As RichTextCharacter = DirectCast(character.Clone(), RichTextCharacter)
                If IsRemoved(source.Text, i) Then
                    keyCharacter.KeyCharacter = True
                Else
                    worksheet.Characters.Add(character)
                    worksheet.Text &= character.Text
                End If
                answerKey.Characters.Add(keyCharacter)
            Next
            answerKey.Text = source.Text

            TextWorksheet = worksheet
            TextAnswerKey = answerKey
        End Sub

        ''' <summary>
        ''' A punctuation mark, unless it is a hyphen between two letters or digits.
        ''' </summary>
        Private Shared Function IsRemoved(ByVal text As String, ByVal index As Integer) As Boolean
            Dim c As Char = text(index)
            If Not Char.IsPunctuation(c) Then Return False
            If c = "-"c AndAlso index > 0 AndAlso index < text.Length - 1 Then
                If Char.IsLetterOrDigit(text(index - 1)) AndAlso Char.IsLetterOrDigit(text(index + 1)) Then Return False
            End If
            Return True
        End Function

#End Region

    End Class
End Namespace
