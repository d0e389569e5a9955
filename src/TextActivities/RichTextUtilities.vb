Imports System.Text
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace TextActivities
    ''' <summary>
    ''' Turns RTF into RichText (one formatted character per entry) and lays a RichText out in
    ''' lines of a given width. All lengths are in 100ths of an inch, the unit of the page layout;
    ''' kerning is extra space after every character in the same unit.
    ''' </summary>
    Public Module RichTextUtilities

        ''' <summary>Colour Dictation gives the words it cuts out of the passage.</summary>
        Private ReadOnly ClozeColor As Color = Color.FromArgb(209, 9, 19)

        ''' <summary>Space between the text of a Spelling Quest line and its margin answer line.</summary>
        Private Const MarginGap As Integer = 20

        Private ReadOnly s_measureLock As New Object
        Private s_measureBitmap As Bitmap
        Private s_measureGraphics As Graphics
        Private ReadOnly s_widthCache As New Dictionary(Of String, Single)

#Region " RTF "

        ''' <summary>
        ''' Reads the characters of the RTF with their font, colour, offset and underscore flag (kept
        ''' in the RTF as protected text). Text that is not RTF is taken as plain text.
        ''' </summary>
        Public Function ProcessText(ByVal rtf As String) As RichText
            Dim newRichText As New RichText
            If String.IsNullOrEmpty(rtf) Then Return newRichText

            Using rtb As New RichTextBox
                Try
                    rtb.Rtf = rtf
                Catch ex As ArgumentException
                    rtb.Text = rtf
                End Try

                Dim allText As String = rtb.Text
                Dim fonts As New Dictionary(Of String, Font)
                Dim lastFont As Font = rtb.Font

                For i As Integer = 0 To allText.Length - 1
                    rtb.Select(i, 1)
                    Dim character As New RichTextCharacter
                    character.Index = i
                    character.Text = allText.Substring(i, 1)

                    Dim selectionFont As Font = rtb.SelectionFont
                    If selectionFont IsNot Nothing Then lastFont = selectionFont
                    ' Characters of one run share one Font object.
                    Dim key As String = lastFont.Name & "|" & lastFont.Size.ToString(Globalization.CultureInfo.InvariantCulture) & "|" & CInt(lastFont.Style).ToString(Globalization.CultureInfo.InvariantCulture)
                    Dim runFont As Font = Nothing
                    If Not fonts.TryGetValue(key, runFont) Then
                        runFont = New Font(lastFont.FontFamily, lastFont.Size, lastFont.Style)
                        fonts.Add(key, runFont)
                    End If
                    character.Font = runFont

                    ' System colours such as WindowText are stored as their plain values.
                    character.Color = Color.FromArgb(rtb.SelectionColor.ToArgb)
                    character.SelectionCharOffset = rtb.SelectionCharOffset
                    character.Underscore = rtb.SelectionProtected
                    newRichText.Characters.Add(character)
                Next

                newRichText.Text = allText
            End Using

            Return newRichText
        End Function

        ''' <summary>
        ''' Reads a Dictation passage. The font override is applied as for any text; the words in
        ''' the cloze colour become key characters on an answer line, and every gap is widened with
        ''' blank key characters to at least lineLength letters ("n" widths) of its font.
        ''' </summary>
        Public Function ProcessTextForCloze(ByVal rtf As String, ByVal font As Font, ByVal allowFontOverride As Boolean, ByVal allowFontSizeOverride As Boolean, ByVal allowFontStyleOverride As Boolean, ByVal lineLength As Integer) As RichText
            Dim source As RichText = ProcessText(rtf)
            source.ApplyFontChange(font, allowFontOverride, allowFontSizeOverride, allowFontStyleOverride)

            Dim newRichText As New RichText
            newRichText.Text = source.Text

            Dim runWidth As Single
            Dim lastKey As RichTextCharacter = Nothing
            For i As Integer = 0 To source.Characters.Count - 1
                Dim character As RichTextCharacter = source.Characters(i)
                Dim isGap As Boolean = character.Color.R = ClozeColor.R AndAlso character.Color.G = ClozeColor.G AndAlso character.Color.B = ClozeColor.B
                If isGap Then
                    character.KeyCharacter = True
                    character.Underscore = True
                    character.KeyColor = character.Color
                    runWidth += MeasureCharacter(character.Text, character.Font)
                    lastKey = character
                    newRichText.Characters.Add(character)
                End If
                ' A gap ends before the first character that is not in the cloze colour, or at the
                ' end of the text.
                If lastKey IsNot Nothing AndAlso (Not isGap OrElse i = source.Characters.Count - 1) Then
                    Dim minimumWidth As Single = lineLength * MeasureCharacter("n", lastKey.Font)
                    Dim padWidth As Single = MeasureCharacter(ChrW(160), lastKey.Font)
                    If padWidth <= 0 Then padWidth = 1
                    Do While runWidth < minimumWidth
                        Dim pad As RichTextCharacter = DirectCast(lastKey.Clone(), RichTextCharacter)
                        pad.Text = ChrW(160)
                        newRichText.Characters.Add(pad)
                        runWidth += padWidth
                    Loop
                    runWidth = 0
                    lastKey = Nothing
                End If
                If Not isGap Then newRichText.Characters.Add(character)
            Next

            Return newRichText
        End Function

        ''' <summary>
        ''' Removes pictures and embedded objects (\pict, \object, \shppict and \nonshppict groups)
        ''' from RTF, keeping everything else as it is.
        ''' </summary>
        Public Function RemoveRtfObjects(ByVal rtf As String) As String
            If String.IsNullOrEmpty(rtf) Then Return String.Empty
            Dim destinations() As String = {"{\pict", "{\object", "{\*\shppict", "{\nonshppict", "{\*\objdata"}
            Dim result As New StringBuilder(rtf.Length)
            Dim i As Integer
            Do While i < rtf.Length
                Dim skipGroup As Boolean = False
                If rtf(i) = "{"c Then
                    For Each destination As String In destinations
                        If String.CompareOrdinal(rtf, i, destination, 0, destination.Length) = 0 Then
                            ' The control word must end here (not "\pictprop" or similar).
                            Dim nextIndex As Integer = i + destination.Length
                            If nextIndex >= rtf.Length OrElse Not Char.IsLetter(rtf(nextIndex)) Then
                                skipGroup = True
                                Exit For
                            End If
                        End If
                    Next
                End If
                If skipGroup Then
                    ' Skips to the brace that closes this group; escaped braces do not count.
                    Dim depth As Integer = 0
                    Do While i < rtf.Length
                        Dim c As Char = rtf(i)
                        If c = "\"c AndAlso i + 1 < rtf.Length Then
                            i += 2
                            Continue Do
                        End If
                        If c = "{"c Then depth += 1
                        If c = "}"c Then
                            depth -= 1
                            If depth = 0 Then
                                i += 1
                                Exit Do
                            End If
                        End If
                        i += 1
                    Loop
                Else
                    result.Append(rtf(i))
                    i += 1
                End If
            Loop
            Return result.ToString
        End Function

        ''' <summary>
        ''' RTF for a plain text, in the 12 point sans serif font.
        ''' </summary>
        Public Function ConvertNormalTextToRichText(ByVal text As String) As String
            Using rtb As New RichTextBox
                rtb.Font = FontUtilities.GetFullStyleSansSerifFont(12)
                rtb.Text = If(text, String.Empty)
                Return rtb.Rtf
            End Using
        End Function

#End Region

#Region " Lines "

        ''' <summary>
        ''' Wraps the text at spaces into lines no wider than width. A word wider than a line is
        ''' broken between characters. Every character of the text is kept, in order, so that
        ''' character n of the lines is character n of the text: spaces at a break stay at the end
        ''' of the line, and a line break character ends its line. The lines hold copies of the
        ''' characters with their places set, and their words (runs of letters, digits and
        ''' apostrophes).
        ''' </summary>
        Public Function GetRichTextLines(ByVal richText As RichText, ByVal width As Integer, ByVal kerning As Integer) As TCollection(Of RichTextLine)
            Dim lines As New TCollection(Of RichTextLine)
            If richText Is Nothing Then Return lines
            If width < 1 Then width = 1

            Dim characters As New List(Of RichTextCharacter)
            For Each character As RichTextCharacter In richText.Characters
                Dim copy As RichTextCharacter = DirectCast(character.Clone(), RichTextCharacter)
                SetCharacterMetrics(copy, kerning)
                characters.Add(copy)
            Next

            Dim line As New List(Of RichTextCharacter)
            Dim x As Single
            Dim lastHeight As Integer = 0
            Dim i As Integer = 0
            Do While i < characters.Count
                Dim character As RichTextCharacter = characters(i)
                If IsLineBreak(character.Text) Then
                    line.Add(character)
                    lastHeight = AddLine(lines, line, width, lastHeight)
                    line = New List(Of RichTextCharacter)
                    x = 0
                    i += 1
                    Continue Do
                End If
                If IsSpace(character.Text) Then
                    character.Left = CInt(x)
                    line.Add(character)
                    x += character.Width
                    i += 1
                    Continue Do
                End If

                ' A word runs to the next space or line break.
                Dim wordEnd As Integer = i
                Dim wordWidth As Single = 0
                Do While wordEnd < characters.Count AndAlso Not IsSpace(characters(wordEnd).Text) AndAlso Not IsLineBreak(characters(wordEnd).Text)
                    wordWidth += characters(wordEnd).Width
                    wordEnd += 1
                Loop
                If x > 0 AndAlso x + wordWidth > width Then
                    lastHeight = AddLine(lines, line, width, lastHeight)
                    line = New List(Of RichTextCharacter)
                    x = 0
                End If
                For j As Integer = i To wordEnd - 1
                    Dim wordCharacter As RichTextCharacter = characters(j)
                    ' Only a word wider than the whole line is broken inside.
                    If x > 0 AndAlso x + wordCharacter.Width > width AndAlso wordWidth > width Then
                        lastHeight = AddLine(lines, line, width, lastHeight)
                        line = New List(Of RichTextCharacter)
                        x = 0
                    End If
                    wordCharacter.Left = CInt(x)
                    line.Add(wordCharacter)
                    x += wordCharacter.Width
                Next
                i = wordEnd
            Loop
            If line.Count > 0 Then AddLine(lines, line, width, lastHeight)

            Return lines
        End Function

        ''' <summary>
        ''' Lines for Spelling Quest: the text keeps a quarter of the width free at the right for
        ''' the margin answer line, on which pupils write the correction.
        ''' </summary>
        Public Function GetRichTextLinesForSpellingQuest(ByVal richText As RichText, ByVal width As Integer, ByVal kerning As Integer) As TCollection(Of RichTextLine)
            Dim marginWidth As Integer = width \ 4
            Dim lines As TCollection(Of RichTextLine) = GetRichTextLines(richText, width - marginWidth - MarginGap, kerning)
            For Each line As RichTextLine In lines
                line.Width = width
                line.MarginLineRight = True
                line.MarginLineWidth = marginWidth
            Next
            Return lines
        End Function

        ''' <summary>
        ''' Rows of a Spelling Quest sheet. In each line the selected word is replaced by its
        ''' misspelling. On the key (isKey) the misspelling is shown in keyColor and the correct
        ''' word stands on the margin answer line; a line without a selected word has no margin
        ''' line.
        ''' </summary>
        Public Function FormatLinesForSpellingQuest(ByVal lines As TCollection(Of RichTextLine), ByVal isKey As Boolean, ByVal keyColor As Color, ByVal kerning As Integer) As TCollection(Of RichTextLine)
            Dim rows As New TCollection(Of RichTextLine)
            If lines Is Nothing Then Return rows

            For Each line As RichTextLine In lines
                Dim row As New RichTextLine
                row.Width = line.Width
                row.MarginLineWidth = line.MarginLineWidth
                row.MisspelledWord = line.MisspelledWord
                row.SelectedWord = DirectCast(line.SelectedWord.Clone(), RichTextWord)

                Dim selected As RichTextWord = line.SelectedWord
                Dim firstIndex As Integer = -1
                Dim lastIndex As Integer = -1
                If selected IsNot Nothing AndAlso selected.Characters.Count > 0 AndAlso line.MisspelledWord <> String.Empty Then
                    firstIndex = selected.Characters(0).Index
                    lastIndex = selected.Characters(selected.Characters.Count - 1).Index
                End If
                row.MarginLineRight = line.MarginLineRight AndAlso firstIndex >= 0

                Dim wordCharacters As New List(Of RichTextCharacter)
                For Each character As RichTextCharacter In line.Characters
                    If firstIndex >= 0 AndAlso character.Index >= firstIndex AndAlso character.Index <= lastIndex Then
                        wordCharacters.Add(character)
                        If character.Index = lastIndex Then
                            ' The misspelling takes the place of the word, letter by letter in the
                            ' word's own formatting.
                            For k As Integer = 0 To line.MisspelledWord.Length - 1
                                Dim template As RichTextCharacter = wordCharacters(Math.Min(k, wordCharacters.Count - 1))
                                Dim letter As RichTextCharacter = DirectCast(template.Clone(), RichTextCharacter)
                                letter.Text = line.MisspelledWord.Substring(k, 1)
                                If isKey Then letter.Color = keyColor
                                row.Characters.Add(letter)
                            Next
                        End If
                    Else
                        row.Characters.Add(DirectCast(character.Clone(), RichTextCharacter))
                    End If
                Next

                ' Places along the line; the correct word goes on the margin line of the key.
                Dim x As Single = 0
                For Each character As RichTextCharacter In row.Characters
                    SetCharacterMetrics(character, kerning)
                    character.Left = CInt(x)
                    x += character.Width
                Next
                If isKey AndAlso row.MarginLineRight AndAlso wordCharacters.Count > 0 Then
                    x = row.Width - row.MarginLineWidth + 5
                    Dim correctWord As String = selected.WordText
                    For k As Integer = 0 To correctWord.Length - 1
                        Dim letter As RichTextCharacter = DirectCast(wordCharacters(Math.Min(k, wordCharacters.Count - 1)).Clone(), RichTextCharacter)
                        letter.Text = correctWord.Substring(k, 1)
                        letter.KeyCharacter = True
                        letter.KeyColor = keyColor
                        SetCharacterMetrics(letter, 0)
                        letter.Left = CInt(x)
                        x += letter.Width
                        row.Characters.Add(letter)
                    Next
                End If
                row.Height = AlignLine(row.Characters, line.Height)
                If row.Height < line.Height Then row.Height = line.Height
                rows.Add(row)
            Next
            Return rows
        End Function

        ''' <summary>
        ''' Closes a line: tops of the characters on a common baseline, line height, words. Returns
        ''' the line height, which an empty line takes from the line before.
        ''' </summary>
        Private Function AddLine(ByVal lines As TCollection(Of RichTextLine), ByVal characters As List(Of RichTextCharacter), ByVal width As Integer, ByVal lastHeight As Integer) As Integer
            Dim line As New RichTextLine
            line.Width = width
            For Each character As RichTextCharacter In characters
                line.Characters.Add(character)
            Next
            line.Height = AlignLine(line.Characters, lastHeight)

            Dim word As RichTextWord = Nothing
            For Each character As RichTextCharacter In characters
                If IsWordCharacter(character.Text) Then
                    If word Is Nothing Then word = New RichTextWord
                    word.AddCharacter(character)
                Else
                    If word IsNot Nothing Then line.Words.Add(word)
                    word = Nothing
                End If
            Next
            If word IsNot Nothing Then line.Words.Add(word)

            lines.Add(line)
            Return line.Height
        End Function

        ''' <summary>
        ''' Puts the characters on one baseline (raised or lowered by their offset) and returns the
        ''' height of the line.
        ''' </summary>
        Private Function AlignLine(ByVal characters As IEnumerable(Of RichTextCharacter), ByVal defaultHeight As Integer) As Integer
            Dim ascent As Single
            Dim descent As Single
            Dim any As Boolean
            For Each character As RichTextCharacter In characters
                If character.Font Is Nothing Then Continue For
                any = True
                Dim characterAscent As Single = FontAscent(character.Font)
                ascent = Math.Max(ascent, characterAscent)
                descent = Math.Max(descent, character.Height - characterAscent)
            Next
            If Not any Then Return defaultHeight
            For Each character As RichTextCharacter In characters
                If character.Font Is Nothing Then Continue For
                ' The offset is in points, like the font size; up is positive.
                character.Top = CInt(ascent - FontAscent(character.Font) - character.SelectionCharOffset * 100.0F / 72.0F)
            Next
            Return CInt(Math.Ceiling(ascent + descent))
        End Function

        Private Sub SetCharacterMetrics(ByVal character As RichTextCharacter, ByVal kerning As Integer)
            If character.Font Is Nothing Then character.Font = FontUtilities.GetFullStyleSansSerifFont(12)
            Dim glyphWidth As Single
            If IsLineBreak(character.Text) Then
                glyphWidth = 0
            ElseIf character.Text = vbTab Then
                glyphWidth = 4 * MeasureCharacter(" ", character.Font)
            Else
                glyphWidth = MeasureCharacter(character.Text, character.Font)
            End If
            character.GlyphWidth = CInt(glyphWidth)
            character.Width = If(IsLineBreak(character.Text), 0, CInt(glyphWidth) + kerning)
            character.Height = CInt(Math.Ceiling(character.Font.GetHeight(100.0F)))
        End Sub

        Private Function IsLineBreak(ByVal text As String) As Boolean
            Return text = vbLf OrElse text = vbCr OrElse text = vbCrLf OrElse text = ChrW(11)
        End Function

        Private Function IsSpace(ByVal text As String) As Boolean
            Return text = " " OrElse text = vbTab
        End Function

        Private Function IsWordCharacter(ByVal text As String) As Boolean
            If String.IsNullOrEmpty(text) Then Return False
            Dim c As Char = text(0)
            Return Char.IsLetterOrDigit(c) OrElse c = "'"c OrElse c = ChrW(&H2019)
        End Function

#End Region

#Region " Measuring "

        ''' <summary>
        ''' Advance of a character in 100ths of an inch, measured without the padding GDI+ puts
        ''' around a string.
        ''' </summary>
        Friend Function MeasureCharacter(ByVal text As String, ByVal font As Font) As Single
            If String.IsNullOrEmpty(text) OrElse font Is Nothing Then Return 0
            Dim key As String = font.Name & "|" & font.Size.ToString(Globalization.CultureInfo.InvariantCulture) & "|" & CInt(font.Style).ToString(Globalization.CultureInfo.InvariantCulture) & "|" & text
            SyncLock s_measureLock
                Dim width As Single
                If s_widthCache.TryGetValue(key, width) Then Return width
                If s_measureGraphics Is Nothing Then
                    s_measureBitmap = New Bitmap(1, 1)
                    s_measureGraphics = Graphics.FromImage(s_measureBitmap)
                    s_measureGraphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                End If
                Using format As StringFormat = TypographicFormat()
                    ' Measured in device pixels, then turned into 100ths of an inch.
                    Dim pixels As Single = s_measureGraphics.MeasureString(text, font, New PointF(0, 0), format).Width
                    width = pixels * 100.0F / s_measureGraphics.DpiX
                End Using
                s_widthCache(key) = width
                Return width
            End SyncLock
        End Function

        ''' <summary>
        ''' Height of the font above its baseline in 100ths of an inch.
        ''' </summary>
        Friend Function FontAscent(ByVal font As Font) As Single
            Dim family As FontFamily = font.FontFamily
            Dim emHeight As Integer = family.GetEmHeight(font.Style)
            If emHeight = 0 Then Return font.GetHeight(100.0F) * 0.8F
            Return font.SizeInPoints * family.GetCellAscent(font.Style) / emHeight * 100.0F / 72.0F
        End Function

        ''' <summary>
        ''' The format text is measured and drawn with: no padding, trailing spaces counted.
        ''' </summary>
        Friend Function TypographicFormat() As StringFormat
            Dim format As StringFormat = DirectCast(StringFormat.GenericTypographic.Clone(), StringFormat)
            format.FormatFlags = format.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces Or StringFormatFlags.NoWrap
            Return format
        End Function

#End Region

    End Module
End Namespace
