Imports System.ComponentModel
Imports System.Globalization
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace TextActivities
    ''' <summary>
    ''' Mixed-up text. The sentences of the passage are shown out of order, one to a line, each
    ''' after a blank answer line on which pupils number it in its right place. The key shows the
    ''' numbers. The sentences are saved in their mixed order (RichTextSentence) with the place of
    ''' each in the passage.
    ''' </summary>
    Public Class MixedUpText
        Inherits TextPassageActivity

        Private _sentences As New TCollection(Of RichTextSentence)
        Private _sentenceOrder As String = String.Empty

        ''' <summary>
        ''' The sentences in the order the worksheet shows them.
        ''' </summary>
        Public ReadOnly Property Sentences() As TCollection(Of RichTextSentence)
            Get
                Return _sentences
            End Get
        End Property

        ''' <summary>
        ''' For each sentence as shown, its number in the passage ("3,1,2"); not shown in the grid.
        ''' </summary>
        <Browsable(True)>
        Public Property SentenceOrder() As String
            Get
                Return _sentenceOrder
            End Get
            Set(ByVal value As String)
                _sentenceOrder = If(value, String.Empty)
            End Set
        End Property

        Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
            GetInitialProperties(propGrid)
            GetFinalProperties(propGrid)
        End Sub

        Public Sub New()
            ElementName = "TextActivities.MixedUpText"
            Name = "Mixed-Up Text"

            Appearance.HasAnswerLines = True

            Instructions.MyText = "The sentences of the text below are out of order. Read them all, then number them in the right order on the blank lines: write 1 beside the sentence that comes first, 2 beside the next, and so on."
        End Sub

#Region " Exercise Set Generate Update "

        ''' <summary>
        ''' The texts are made from the saved sentences and order, so the mix stays as it was.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            BuildTexts()
            MyBase.SetupAfterOpen()
        End Sub

#End Region

#Region " Content Generation "

        ''' <summary>
        ''' Splits the passage into sentences and mixes them; a text of two or more sentences never
        ''' keeps its own order.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            Dim passageSentences As List(Of RichTextSentence) = SplitSentences(RichTextUtilities.ProcessText(MyRtfText))

            Dim order As TCollection(Of Integer) = Nothing
            For attempt As Integer = 1 To 10
                order = Utilities.GetRandomizedIntegers(passageSentences.Count)
                Dim mixed As Boolean = passageSentences.Count < 2
                For i As Integer = 0 To order.Count - 1
                    If order(i) <> i Then mixed = True
                Next
                If mixed Then Exit For
            Next

            Sentences.Clear()
            Dim numbers As New List(Of Integer)
            For Each index As Integer In order
                Sentences.Add(passageSentences(index))
                numbers.Add(index + 1)
            Next
            SentenceOrder = TextWords.JoinNumbers(numbers)
            BuildTexts()
        End Sub

        ''' <summary>
        ''' A sentence ends after ".", "!", "?" or "…" (with any closing quotes or brackets) that is
        ''' followed by a space, and at the end of a line. Spaces around the sentences are dropped.
        ''' </summary>
        Private Shared Function SplitSentences(ByVal source As RichText) As List(Of RichTextSentence)
            Dim result As New List(Of RichTextSentence)
            Dim text As String = source.Text
            Dim start As Integer = 0
            Dim i As Integer = 0
            Do While i <= text.Length
                Dim ends As Boolean = (i = text.Length)
                Dim last As Integer = i - 1
                If Not ends Then
                    Dim c As Char = text(i)
                    If c = vbLf OrElse c = vbCr Then
                        ends = True
                    ElseIf ".!?…".IndexOf(c) >= 0 Then
                        Dim j As Integer = i + 1
                        Do While j < text.Length AndAlso (".!?…""')]" & ChrW(&H201D) & ChrW(&H2019)).IndexOf(text(j)) >= 0
                            j += 1
                        Loop
                        If j = text.Length OrElse Char.IsWhiteSpace(text(j)) Then
                            ends = True
                            last = j - 1
                            i = j - 1
                        End If
                    End If
                End If
                If ends Then
                    AddSentence(result, source, start, last)
                    start = i + 1
                End If
                i += 1
            Loop
            Return result
        End Function

        ''' <summary>
        ''' Adds the characters from first to last, without the spaces at either end; a sentence
        ''' with nothing in it is not added.
        ''' </summary>
        Private Shared Sub AddSentence(ByVal result As List(Of RichTextSentence), ByVal source As RichText, ByVal first As Integer, ByVal last As Integer)
            Do While first <= last AndAlso Char.IsWhiteSpace(source.Text(first))
                first += 1
            Loop
            Do While last >= first AndAlso Char.IsWhiteSpace(source.Text(last))
                last -= 1
            Loop
            If first > last Then Return

            Dim sentence As New RichTextSentence
            For k As Integer = first To last
                sentence.Characters.Add(DirectCast(source.Characters(k).Clone(), RichTextCharacter))
            Next
            sentence.SentenceString = sentence.AcquireText()
            result.Add(sentence)
        End Sub

        ''' <summary>
        ''' One line per sentence: a blank answer line that holds the sentence's number as key
        ''' characters, a space, the sentence and a line break.
        ''' </summary>
        Private Sub BuildTexts()
            Dim numbers As List(Of Integer) = TextWords.SplitNumbers(SentenceOrder)
            Dim worksheet As New RichText
            Const Blank As Char = ChrW(160)

            For i As Integer = 0 To Sentences.Count - 1
                Dim sentence As RichTextSentence = Sentences(i)
                If sentence.Characters.Count = 0 Then Continue For
                Dim template As RichTextCharacter = sentence.Characters(0)

                Dim number As String = String.Empty
                If i < numbers.Count Then number = numbers(i).ToString(CultureInfo.InvariantCulture)
                Dim label As String = New String(Blank, 2) & number.PadLeft(2, Blank) & New String(Blank, 2)
                For Each c As Char In label
                    Dim labelCharacter As RichTextCharacter = NewCharacter(template, c)
                    labelCharacter.KeyCharacter = True
                    labelCharacter.Underscore = True
                    worksheet.Characters.Add(labelCharacter)
                Next
                worksheet.Characters.Add(NewCharacter(template, " "c))

                For Each character As RichTextCharacter In sentence.Characters
                    worksheet.Characters.Add(DirectCast(character.Clone(), RichTextCharacter))
                Next
                worksheet.Characters.Add(NewCharacter(template, ControlChars.Lf))
            Next

            For Each character As RichTextCharacter In worksheet.Characters
                worksheet.Text &= character.Text
            Next
            TextWorksheet = worksheet
            TextAnswerKey = DirectCast(worksheet.Clone, RichText)
        End Sub

        ''' <summary>
        ''' A plain character in the format of the template.
        ''' </summary>
        Private Shared Function NewCharacter(ByVal template As RichTextCharacter, ByVal c As Char) As RichTextCharacter
            Dim character As RichTextCharacter = DirectCast(template.Clone(), RichTextCharacter)
            character.Text = c
            character.KeyCharacter = False
            character.Underscore = False
            character.OverScore = False
            character.SelectionCharOffset = 0
            character.UpperKeyText = String.Empty
            Return character
        End Function

#End Region

#Region " Xml "

        Protected Overrides Function WriteData(ByVal writer As XmlTextWriter) As XmlTextWriter
            Return Sentences.WriteXml(writer, "Sentences")
        End Function

        Protected Overrides Sub ReadData(ByVal myIterator As XPathNodeIterator)
            Sentences.Clear()
            Sentences.ReadXml(myIterator, "Sentences", "TextActivities.RichTextSentence")
            ' A sentence never ends in a space or line break, but reading its RTF may add the
            ' paragraph mark that ends the RTF.
            For Each sentence As RichTextSentence In Sentences
                Do While sentence.Characters.Count > 0 AndAlso String.IsNullOrWhiteSpace(sentence.Characters(sentence.Characters.Count - 1).Text)
                    sentence.Characters.RemoveAt(sentence.Characters.Count - 1)
                Loop
            Next
        End Sub

        Public Overrides Function Clone() As Object
            Dim pNew As MixedUpText = DirectCast(MyBase.Clone(), MixedUpText)
            pNew._sentences = DirectCast(_sentences.Clone(), TCollection(Of RichTextSentence))
            Return pNew
        End Function

#End Region

    End Class
End Namespace
