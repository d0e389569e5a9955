Imports ZallaLor.VocabularyWF5.Components

''' <summary>
''' Text helpers: case changes, measuring (in hundredths of an inch, as Utilities measures),
''' wrapping into labels and the automatic header and footer tags.
''' </summary>
Public Module StringUtilities

    ''' <summary>
    ''' The text in the given case: 0 lowercase, 1 uppercase, 2 (or any other value) as it is.
    ''' The values are those of TextCaseEnumeration and TextCaseExtendedEnumeration.
    ''' </summary>
    Public Function ChangeTextCase(ByVal text As String, ByVal textCase As Integer) As String
        If text Is Nothing Then Return String.Empty
        Select Case textCase
            Case TextCaseExtendedEnumeration.Lowercase
                Return text.ToLower(Globalization.CultureInfo.CurrentCulture)
            Case TextCaseExtendedEnumeration.Uppercase
                Return text.ToUpper(Globalization.CultureInfo.CurrentCulture)
            Case Else
                Return text
        End Select
    End Function

    ''' <summary>True when the text holds at least one letter.</summary>
    Public Function HasLetters(ByVal text As String) As Boolean
        If String.IsNullOrEmpty(text) Then Return False
        For Each c As Char In text
            If Char.IsLetter(c) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The first count letters of the numbering script of the settings (a, b, c ... by default)
    ''' in the given case; the English alphabet fills in when the script is shorter.
    ''' </summary>
    Public Function GetSubsetOfAlphabet(ByVal count As Integer, ByVal textCase As TextCaseEnumeration) As String
        Dim script As String = Nothing
        If FormWorkspace.AppSettings IsNot Nothing Then script = FormWorkspace.AppSettings.NumberingScript
        If String.IsNullOrEmpty(script) OrElse script.Length < count Then script = "abcdefghijklmnopqrstuvwxyz"
        Dim letters As String = script.Substring(0, Math.Min(Math.Max(count, 0), script.Length))
        Return ChangeTextCase(letters, textCase)
    End Function

#Region "Measuring"

    ''' <summary>The height of one line of the text.</summary>
    Public Function GetSingleLineStringHeight(ByVal text As String, ByVal font As Font) As Integer
        Return Utilities.GetStringHeight(If(String.IsNullOrEmpty(text), " ", text), font, 0)
    End Function

    ''' <summary>The height of the text wrapped at width.</summary>
    Public Function GetStringHeight(ByVal text As String, ByVal font As Font, ByVal width As Integer) As Integer
        Return Utilities.GetStringHeight(text, font, width)
    End Function

    ''' <summary>
    ''' The width of the text with room to spare (one space more), so a label of that width
    ''' never cuts its last letter.
    ''' </summary>
    Public Function GetBufferedStringWidth(ByVal text As String, ByVal font As Font) As Integer
        If font Is Nothing Then Return 0
        Return Utilities.GetStringWidth(text, font) + Utilities.GetStringWidthExact(" ", font)
    End Function

    ''' <summary>
    ''' The height an instructions block takes: the text wrapped at width plus the spacing below
    ''' it; 0 when there is no text.
    ''' </summary>
    Public Function GetInstructionsHeight(ByVal text As String, ByVal font As Font, ByVal width As Integer, ByVal spacing As Integer) As Integer
        If String.IsNullOrEmpty(text) OrElse text.Trim().Length = 0 OrElse font Is Nothing Then Return 0
        Return Utilities.GetStringHeight(text, font, width) + spacing
    End Function

    ''' <summary>
    ''' The text wrapped at width, one label per line (font set, black, one line high and width
    ''' wide). An empty text gives one empty line, so there is always a first line to measure.
    ''' </summary>
    Public Function GetTextLines(ByVal text As String, ByVal font As Font, ByVal width As Integer) As XLabelCollection
        Dim labels As New XLabelCollection
        Dim lines As ArrayList = Utilities.GetTextLines(text, width, font)
        If lines.Count = 0 Then lines.Add(String.Empty)
        For Each line As String In lines
            Dim label As New XLabel(line, font, Color.Black, width)
            labels.Add(label)
        Next
        Return labels
    End Function

#End Region

#Region "Header and footer tags"

    ''' <summary>
    ''' Replaces the tag (for example "&lt;D&gt;") in every label with today's date in the given
    ''' format ("D" long date, "d" short date).
    ''' </summary>
    Public Sub InsertDate(ByVal format As String, ByVal tag As String, ByVal labels As XLabelCollection)
        If labels Is Nothing OrElse String.IsNullOrEmpty(tag) Then Return
        Dim today As String = Date.Today.ToString(format, Globalization.CultureInfo.CurrentCulture)
        For Each label As XLabel In labels
            If label.Text IsNot Nothing AndAlso label.Text.Contains(tag) Then
                label.Text = label.Text.Replace(tag, today)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces the page tag "&lt;p&gt;" in every label with the page number. The text with the
    ''' tag is kept in the label's Tag1, so the next call puts in the next page's number.
    ''' </summary>
    Public Sub InsertPageNumber(ByVal pageNumber As Integer, ByVal labels As XLabelCollection)
        Const pageTag As String = "<p>"
        If labels Is Nothing Then Return
        For Each label As XLabel In labels
            If label.Text IsNot Nothing AndAlso label.Text.Contains(pageTag) Then
                label.Tag1 = label.Text
            End If
            If label.Tag1 IsNot Nothing AndAlso label.Tag1.Contains(pageTag) Then
                label.Text = label.Tag1.Replace(pageTag, pageNumber.ToString(Globalization.CultureInfo.CurrentCulture))
            End If
        Next
    End Sub

#End Region

End Module
