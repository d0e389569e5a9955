' Stand-in for ZallaLor.AYTRichTextBoxPrintControl.RichTextBoxControl: a RichTextBox that prints its
' contents page by page. Print(charFrom, charTo, e) lays the formatted text (fonts, colours,
' paragraph alignment) out on e.MarginBounds with GDI+ and returns the index of the first character
' that did not fit, so a PrintPage handler can go on with it on the next page. Line heights are in
' hundredths of an inch, the unit of e.MarginBounds.

Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace Global.ZallaLor.AYTRichTextBoxPrintControl

    Public Class RichTextBoxControl
        Inherits RichTextBox

        ''' <summary>The most characters whose formatting is read for one page.</summary>
        Private Const PageReadLimit As Integer = 20000

        Private m_text As String
        Private m_from As Integer
        Private m_fonts() As Font
        Private m_colors() As Color
        Private m_aligns() As HorizontalAlignment

        ''' <summary>
        ''' Prints characters charFrom to charTo - 1 on the page; returns the index of the first
        ''' character not printed (charTo when everything fitted).
        ''' </summary>
        Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As PrintPageEventArgs) As Integer
            m_text = Me.Text
            charTo = Math.Min(charTo, m_text.Length)
            If charFrom >= charTo Then Return charTo
            Dim limit As Integer = Math.Min(charTo, charFrom + PageReadLimit)
            ReadFormatting(charFrom, limit)

            Dim g As Graphics = e.Graphics
            Dim bounds As Rectangle = e.MarginBounds
            Dim y As Single = bounds.Top
            Dim pos As Integer = charFrom
            While pos < limit
                Dim paraEnd As Integer = m_text.IndexOf(ControlChars.Lf, pos)
                If paraEnd < 0 OrElse paraEnd > limit Then paraEnd = limit
                If pos = paraEnd Then
                    ' an empty paragraph still takes one line
                    Dim h As Single = FontAt(pos).GetHeight(100.0F)
                    If y + h > bounds.Bottom AndAlso y > bounds.Top Then Return pos
                    y += h
                Else
                    Dim lineStart As Integer = pos
                    While lineStart < paraEnd
                        Dim lineWidth As Single
                        Dim lineEnd As Integer = FitLine(g, lineStart, paraEnd, bounds.Width, lineWidth)
                        Dim ascent As Single
                        Dim h As Single = LineHeight(g, lineStart, lineEnd, ascent)
                        If y + h > bounds.Bottom AndAlso y > bounds.Top Then Return lineStart
                        Dim x As Single = bounds.Left
                        Select Case m_aligns(pos - m_from)
                            Case HorizontalAlignment.Center : x += (bounds.Width - lineWidth) / 2
                            Case HorizontalAlignment.Right : x += bounds.Width - lineWidth
                        End Select
                        DrawLine(g, lineStart, lineEnd, x, y, ascent)
                        y += h
                        lineStart = lineEnd
                    End While
                End If
                pos = paraEnd + 1
            End While
            Return Math.Min(pos, charTo)
        End Function

        ''' <summary>Reads font, colour and paragraph alignment of each character from a hidden copy
        ''' (so the selection of this box and its events are left alone).</summary>
        Private Sub ReadFormatting(ByVal charFrom As Integer, ByVal charTo As Integer)
            m_from = charFrom
            Dim n As Integer = charTo - charFrom
            ReDim m_fonts(n - 1)
            ReDim m_colors(n - 1)
            ReDim m_aligns(n - 1)
            Using copy As New RichTextBox()
                copy.Rtf = Me.Rtf
                Dim align As HorizontalAlignment = HorizontalAlignment.Left
                For i As Integer = 0 To n - 1
                    Dim index As Integer = charFrom + i
                    copy.Select(index, 1)
                    m_fonts(i) = If(copy.SelectionFont, Me.Font)
                    m_colors(i) = copy.SelectionColor
                    If m_colors(i).IsEmpty Then m_colors(i) = Me.ForeColor
                    If i = 0 OrElse m_text(index - 1) = ControlChars.Lf Then align = copy.SelectionAlignment
                    m_aligns(i) = align
                Next
            End Using
        End Sub

        Private Function FontAt(ByVal index As Integer) As Font
            Return m_fonts(Math.Min(index - m_from, m_fonts.Length - 1))
        End Function

        ''' <summary>Text of [s, e) as it is drawn (tabs as four spaces).</summary>
        Private Function Piece(ByVal s As Integer, ByVal e As Integer) As String
            Return m_text.Substring(s, e - s).Replace(ControlChars.Tab, "    ").Replace(ControlChars.Cr, "")
        End Function

        ''' <summary>Width of [s, e), measured one same-font run at a time.</summary>
        Private Function Measure(ByVal g As Graphics, ByVal s As Integer, ByVal e As Integer) As Single
            Dim width As Single = 0
            Dim runStart As Integer = s
            Using format As StringFormat = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
                format.FormatFlags = format.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
                For i As Integer = s + 1 To e
                    If i = e OrElse Not FontAt(i).Equals(FontAt(runStart)) Then
                        width += g.MeasureString(Piece(runStart, i), FontAt(runStart), PointF.Empty, format).Width
                        runStart = i
                    End If
                Next
            End Using
            Return width
        End Function

        ''' <summary>The end of the line that starts at lineStart: whole words while they fit in the
        ''' width, or as many characters as fit when a single word is wider than the page.</summary>
        Private Function FitLine(ByVal g As Graphics, ByVal lineStart As Integer, ByVal paraEnd As Integer, ByVal width As Single, ByRef lineWidth As Single) As Integer
            Dim lineEnd As Integer = lineStart
            Dim used As Single = 0
            lineWidth = 0
            While lineEnd < paraEnd
                ' a word and the spaces after it
                Dim wordEnd As Integer = lineEnd
                While wordEnd < paraEnd AndAlso Not Char.IsWhiteSpace(m_text(wordEnd))
                    wordEnd += 1
                End While
                Dim tokenEnd As Integer = wordEnd
                While tokenEnd < paraEnd AndAlso Char.IsWhiteSpace(m_text(tokenEnd))
                    tokenEnd += 1
                End While
                Dim wordWidth As Single = If(wordEnd > lineEnd, Measure(g, lineEnd, wordEnd), 0)
                If used + wordWidth > width AndAlso lineEnd > lineStart Then Exit While
                If used + wordWidth > width Then
                    ' one word wider than the page: break it where it stops fitting
                    Dim cut As Integer = lineEnd + 1
                    While cut < wordEnd AndAlso Measure(g, lineStart, cut + 1) <= width
                        cut += 1
                    End While
                    lineWidth = Measure(g, lineStart, cut)
                    Return cut
                End If
                lineWidth = used + wordWidth
                used += If(tokenEnd > lineEnd, Measure(g, lineEnd, tokenEnd), 0)
                lineEnd = tokenEnd
            End While
            Return lineEnd
        End Function

        Private Function LineHeight(ByVal g As Graphics, ByVal s As Integer, ByVal e As Integer, ByRef ascent As Single) As Single
            Dim height As Single = 0
            ascent = 0
            For i As Integer = s To e - 1
                Dim f As Font = FontAt(i)
                height = Math.Max(height, f.GetHeight(100.0F))
                ascent = Math.Max(ascent, FontAscent(g, f))
            Next
            Return height
        End Function

        Private Shared Function FontAscent(ByVal g As Graphics, ByVal f As Font) As Single
            Dim family As FontFamily = f.FontFamily
            Return f.GetHeight(100.0F) * family.GetCellAscent(f.Style) / family.GetLineSpacing(f.Style)
        End Function

        Private Sub DrawLine(ByVal g As Graphics, ByVal s As Integer, ByVal e As Integer, ByVal x As Single, ByVal y As Single, ByVal lineAscent As Single)
            Dim runStart As Integer = s
            Using format As StringFormat = CType(StringFormat.GenericTypographic.Clone(), StringFormat)
                format.FormatFlags = format.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
                For i As Integer = s + 1 To e
                    If i = e OrElse Not FontAt(i).Equals(FontAt(runStart)) OrElse m_colors(i - m_from) <> m_colors(runStart - m_from) Then
                        Dim f As Font = FontAt(runStart)
                        Dim text As String = Piece(runStart, i)
                        Using brush As New SolidBrush(m_colors(runStart - m_from))
                            g.DrawString(text, f, brush, x, y + lineAscent - FontAscent(g, f), format)
                        End Using
                        x += g.MeasureString(text, f, PointF.Empty, format).Width
                        runStart = i
                    End If
                Next
            End Using
        End Sub

    End Class

End Namespace
