' Builds a cryptogram worksheet. The activity's rich text is encoded letter by letter through a
' substitution table, so the worksheet shows code letters with answer lines and the key shows the
' same code letters with the original letters above them. GenerateNewData builds the table as a
' random, letter-before or letter-after mapping over the language script, encodes the text, and
' stores the table as two comma-separated strings. When a saved activity is opened, the table is
' rebuilt from those strings before the text is encoded again. EncodeText fills
' m_WorksheetTextBlock and AnswerKeyCharacters from m_myDecoder, which BadWordCheck and
' AddToDisplayColumn then read, so the table must exist before encoding, and encoding must run
' before checking or layout. AddToDisplayColumn rebuilds the decoder display and hints for the
' column width, then stacks the instructions, the decoder and one row per text line.
Imports System.Xml
Imports System.Text
Imports System.ComponentModel
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Wordlists
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Enumerations

Namespace TextActivities
Public Class Cryptogram
    Inherits TextActivity

    ''' <summary>
    ''' Encoded RTF written by EncodeText; BadWordCheck reads its plain text, so it always reflects
    ''' the last encoding pass.
    ''' </summary>
    Private m_WorksheetTextBlock As New RichTextBlock

    ' private data
    ' ========================================================================================================
    Private m_myDecoder As New TCollection(Of DecoderItem)
    ''' <summary>
    ''' Built by CreateHints or restored by LoadHints from the Hints string; each layout hands a
    ''' clone of it to the Decoder display.
    ''' </summary>
    Private m_myHints As New MySystem.Hints

    ' properties
    ' ========================================================================================================
    Public Property MyDecoderProperties() As DecoderProperties = New DecoderProperties

    Public Property Decoder() As DecodingTable = New DecodingTable

    Public Property BadWordOptions() As BadWordCheckProperties = New BadWordCheckProperties

    ''' <summary>
    ''' DKey letters in table order, comma-separated, uppercased by GenerateNewData. Entries pair by
    ''' position with DecoderScript, and on open they also serve as the script passed to EncodeText.
    ''' </summary>
    <Browsable(True)> Public Property DecoderKey() As String = "a,b,c,d,e,f,g,h,i,j,k,l,m,n,o,p,q,r,s,t,u,v,w,x,y,z"
    ''' <summary>
    ''' DScript letters in the same table order, comma-separated and kept in the script's own case;
    ''' LoadDecoderData pairs entry i here with entry i of DecoderKey.
    ''' </summary>
    <Browsable(True)> Public Property DecoderScript() As String = "e,m,z,j,o,i,k,x,w,g,u,a,p,f,v,l,t,n,c,d,y,h,r,s,q,b"
    ''' <summary>
    ''' String form of m_myHints, written by CreateHints and read back by LoadHints.
    ''' </summary>
    <Browsable(True)> Public Property Hints() As String = String.Empty
    ''' <summary>
    ''' The original text, one character per character of the rich text (spaces and line breaks
    ''' included), in order; AddToDisplayColumn indexes it by a running character count.
    ''' </summary>
    <Browsable(True)> Public Property AnswerKeyCharacters() As String = String.Empty
    ''' <summary>
    ''' When set, every code letter on the worksheet gets an answer line above it for the decoded
    ''' letter. The key always has them.
    ''' </summary>
    <Browsable(True)> Public Property AnswerLine() As Boolean = True

    ' Property Procedures
    ' ========================================================================================================
    Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
        If (propGrid Is Nothing) Then Throw New ArgumentNullException("propGrid")

        ' The decoder section is added under the enumerator returned for the base's initial
        ' entries, followed by the bad-word options and then the base's closing entries.
        Dim myPropEnum As VisualHint.SmartPropertyGrid.PropertyEnumerator = MyBase.GetInitialProperties(propGrid)

        MyDecoderProperties.GetProperties(propGrid, myPropEnum)
        BadWordOptions.GetProperties(propGrid)
        MyBase.GetFinalProperties(propGrid)

    End Sub

    ' Constructors
    ' ========================================================================================================
    Public Sub New()
        MyBase.New()
        ElementName = "TextActivities.Cryptogram"
        Name = "Cryptogram"

        Appearance.HasAnswerLines = True

        ' The wording matches the decoder layout, whose top row holds the answer letters and whose
        ' bottom row holds the code letters.
        Instructions.MyText = "The text below has been written in code. Use the hints in the decoder at the top of the page to help break the code (the letters on top are the correct answers, the letters on the bottom are the code). Then fill-in the correct letter in the blank space above each code letter in the text."

    End Sub

    ' ========================================================================================================
    Public Overrides Sub ExerciseSetGenerate()
        ' Order matters: GenerateNewData refills m_myDecoder, and CreateHints sizes the hints from
        ' its count, before the base class does its own generation.
        GenerateNewData()
        CreateHints()
        MyBase.ExerciseSetGenerate()
    End Sub
    ' ========================================================================================================
    Public Overrides Sub SetupAfterOpen()
        ' The table must be rebuilt first, because EncodeText looks up every letter in
        ' m_myDecoder. Hints are reloaded rather than regenerated, so the saved hints are kept.
        LoadDecoderData()
        LoadHints()
        ' The encoded text is not saved, so it is encoded again with the loaded decoder, whose
        ' keys are the script the text was first encoded over.
        EncodeText(Me.DecoderKey.Replace(",", ""))
        MyBase.SetupAfterOpen()
    End Sub
    ' ========================================================================================================
    Public Overrides Sub Refresh()
        MyBase.Refresh()
        ' Hints are rebuilt from the current table size and hint setting after the base refresh,
        ' and the Hints string is rewritten to match.
        CreateHints()
    End Sub
    ' ========================================================================================================
    Public Overrides Sub ExerciseSetUpdate()
        MyBase.ExerciseSetUpdate()
    End Sub

    ' ========================================================================================================
    Public Overrides Sub GenerateNewData()
        Dim myLangScript As String = String.Empty

        ' The language script is used only when it is longer than ten characters; otherwise the 26
        ' capital letters are used.
        If FormWorkspace.AppSettings.LangScript.Length > 10 Then
            myLangScript = FormWorkspace.AppSettings.LangScript
        Else
            myLangScript = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        End If

        m_myDecoder.Clear()

        Dim myIndex As Integer
        Dim myDecoderItem As DecoderItem
        ' One integer per script position; only the Alphabetic case reads them, using the i-th as
        ' the script index for item i's DScript.
        Dim myIntegers As TCollection(Of Integer) = Utilities.GetRandomizedIntegers(myLangScript.Length)

        Select Case MyDecoderProperties.DecoderType
            Case DecoderTypeEnumeration.Alphabetic
                ' Item i gets DKey script(i) and DScript script(myIntegers(i)); if myIntegers(0)
                ' is 3, a text letter D is written as A.
                For i As Integer = 0 To (myLangScript.Length - 1)
                    myDecoderItem = New DecoderItem
                    myDecoderItem.DKey = myLangScript.Substring(i, 1)
                    myIndex = myIntegers.Item(i)
                    myDecoderItem.DScript = myLangScript.Substring(myIndex, 1)
                    m_myDecoder.Add(myDecoderItem)
                Next
            ' With A–Z, item B gets DScript A, so a text A is coded as B; item A wraps to DScript
            ' Z, so Z is coded as A.
            Case DecoderTypeEnumeration.LetterBefore
                For i As Integer = 0 To (myLangScript.Length - 1)
                    myDecoderItem = New DecoderItem
                    myDecoderItem.DKey = myLangScript.Substring(i, 1)
                    If (i = 0) Then
                        myDecoderItem.DScript = myLangScript.Substring(myLangScript.Length - 1, 1)
                    Else
                        myDecoderItem.DScript = myLangScript.Substring(i - 1, 1)
                    End If
                    m_myDecoder.Add(myDecoderItem)
                Next
            ' With A–Z, item A gets DScript B, so a text B is coded as A; item Z wraps to DScript
            ' A, so A is coded as Z.
            Case DecoderTypeEnumeration.LetterAfter
                For i As Integer = 0 To (myLangScript.Length - 1)
                    myDecoderItem = New DecoderItem
                    myDecoderItem.DKey = myLangScript.Substring(i, 1)
                    If (i = (myLangScript.Length - 1)) Then
                        myDecoderItem.DScript = myLangScript.Substring(0, 1)
                    Else
                        myDecoderItem.DScript = myLangScript.Substring(i + 1, 1)
                    End If
                    m_myDecoder.Add(myDecoderItem)
                Next
        End Select

        ' Encoding must follow the table build, since every replacement is looked up in
        ' m_myDecoder.
        EncodeText(myLangScript)

        ' The builder names are crossed: myDecoderScript collects DKey values and ends up in
        ' DecoderKey, while myDecoderKey collects DScript values and ends up in DecoderScript.
        ' Commas go only between entries, giving "A,B,...,Z" for the default script.
        Dim myDecoderScript As New StringBuilder
        Dim myDecoderKey As New StringBuilder

        For i As Integer = 0 To (m_myDecoder.Count - 1)
            If (i = 0) Then
                myDecoderScript.Append(m_myDecoder.Item(i).DKey)
                myDecoderKey.Append(m_myDecoder.Item(i).DScript)
            Else
                myDecoderScript.Append("," + m_myDecoder.Item(i).DKey)
                myDecoderKey.Append("," + m_myDecoder.Item(i).DScript)
            End If
        Next

        Me.DecoderKey = myDecoderScript.ToString.ToUpper(System.Globalization.CultureInfo.CurrentCulture)
        Me.DecoderScript = myDecoderKey.ToString

        ' This only raises the warning; a count of zero leaves an earlier flag unchanged.
        If (BadWordCheck() > 0) Then
            MyBase.ShowBadWordWarning = True
        End If

    End Sub

    ' ========================================================================================================
    ''' <summary>
    ''' Encodes MyRtfText with the current decoder into the worksheet text and the answer key.
    ''' Characters outside myLangScript are left unchanged.
    ''' </summary>
    Private Sub EncodeText(ByVal myLangScript As String)
        Dim rtb As RichTextBox = Nothing

        Try
            rtb = New RichTextBox()
            rtb.Rtf = MyRtfText

            Dim myWord As String = String.Empty
            Dim myLetter As String = String.Empty
            Dim myLetterInDecoder As String = String.Empty
            Dim myDecoderCorrespondingLetter As String = String.Empty

            ' Reset so that it holds only this pass's characters, keeping its positions in step
            ' with the text.
            AnswerKeyCharacters = String.Empty

            For i As Integer = 0 To rtb.Text.Length - 1

                ' Replacing a one-character selection with one letter keeps the text length, so i
                ' still points at the next unprocessed character and AnswerKeyCharacters stays
                ' aligned.
                rtb.Select(i, 1)
                myWord = rtb.SelectedText
                ' Recorded before any replacement, so this is the original character with its case
                ' kept.
                AnswerKeyCharacters += myWord

                myLetter = rtb.SelectedText.ToUpper(System.Globalization.CultureInfo.CurrentCulture)
                ' Both sides are uppercased, so lowercase text letters match too, and the
                ' replacement is always the uppercase DKey; "cab" comes out in capitals.
                Dim index As Integer = myLangScript.ToUpper(System.Globalization.CultureInfo.CurrentCulture).IndexOf(myLetter, StringComparison.CurrentCulture)

                If (index <> -1) Then

                    ' The first item whose DScript matches wins. A letter found in the script but
                    ' matching no DScript stays unchanged.
                    For Each item As DecoderItem In m_myDecoder
                        myLetterInDecoder = item.DScript.ToUpper(System.Globalization.CultureInfo.CurrentCulture)
                        myDecoderCorrespondingLetter = item.DKey.ToUpper(System.Globalization.CultureInfo.CurrentCulture)

                        If (myLetter = myLetterInDecoder) Then
                            rtb.SelectedText = myDecoderCorrespondingLetter
                            Exit For
                        End If
                    Next

                End If

            Next

            ' The RTF is taken before the finally block disposes the box.
            m_WorksheetTextBlock.RtfText = rtb.Rtf

        Finally
            If rtb IsNot Nothing Then
                rtb.Dispose()
            End If
        End Try

        Me.TextWorksheet = RichTextUtilities.ProcessText(m_WorksheetTextBlock.RtfText)
        ' The key starts as an identical copy of the encoded worksheet text; AddToDisplayColumn
        ' attaches the decoded letters to it later.
        Me.TextAnswerKey = DirectCast(Me.TextWorksheet.Clone(), RichText)

    End Sub

    ' ========================================================================================================
    Private Function BadWordCheck() As Integer
        If Me.BadWordOptions.[Active] = False Then
            Return 0
        End If

        Dim myCount As Integer
        Dim myText As String

        ' The encoded worksheet text is checked, not the original, so a word that appears only in
        ' code is still counted.
        Using myRtb As New RichTextBox()

            myRtb.Rtf = m_WorksheetTextBlock.RtfText

            If (myRtb.Text.Trim() <> String.Empty) Then
                myText = myRtb.Text
                myCount = Utilities.BadWordsInText(myText, True)
            End If

        End Using

        ' Each table row is checked as one unbroken letter string, so a word formed by adjacent
        ' table letters is counted too.
        If (Me.DecoderKey <> String.Empty) Then
            myText = DecoderKey.Replace(",", "")
            myCount += Utilities.BadWordsInText(myText, True)
        End If

        If (Me.DecoderScript <> String.Empty) Then
            myText = DecoderScript.Replace(",", "")
            myCount += Utilities.BadWordsInText(myText, True)
        End If

        ' The stored count is the sum of the text check and both row checks.
        Me.BadWordCount = myCount
        Return myCount
    End Function

    ' ========================================================================================================
    Private Sub LoadDecoderData()

        Dim myEncode As String = Me.DecoderScript
        Dim myDecoder As String = Me.DecoderKey

        ' Entry i of each list forms one pair. DecoderKey needs at least as many entries as
        ' DecoderScript, or indexing past its end fails.
        Dim myEncodeArray As String() = Split(myEncode, ",")
        Dim myDecoderArray As String() = Split(myDecoder, ",")

        Dim myDecoderItem As DecoderItem

        For i As Integer = 0 To (myEncodeArray.Length - 1)
            myDecoderItem = New DecoderItem
            myDecoderItem.DScript = myEncodeArray(i)
            myDecoderItem.DKey = myDecoderArray(i)
            ' Items are appended to whatever m_myDecoder already holds.
            m_myDecoder.Add(myDecoderItem)
        Next

    End Sub

    ' ========================================================================================================
    Private Sub CreateHints()
        ' The number of hints requested is based on the table size and the DecodingHints setting.
        m_myHints.GetDecoderHints(m_myDecoder.Count, Me.MyDecoderProperties.DecodingHints)
        Me.Hints = m_myHints.AcquireItemsAsString
    End Sub

    ' ========================================================================================================
    Private Sub LoadHints()
        m_myHints.LoadItemsFromString(Me.Hints)
    End Sub

    ' ========================================================================================================
    Private Sub RefreshStructure(ByVal columnWidth As Integer)
        Me.TextWorksheet.ApplyColorChange(Appearance.MyColor, Appearance.MyKeyColor)
        Me.TextAnswerKey.ApplyColorChange(Appearance.MyColor, Appearance.MyKeyColor)
        ' The decoder display is rebuilt from m_myDecoder for the given width, so its height
        ' reflects the current column.
        Me.Decoder.Build(m_myDecoder, Me.MyDecoderProperties.DecoderFont, Me.MyDecoderProperties.DecoderColor, Appearance.MyKeyColor, columnWidth, Me.MyDecoderProperties.SolutionCase, Me.MyDecoderProperties.DecoderCase)
        ' The display receives a clone, so it gets its own hint list apart from m_myHints.
        Me.Decoder.ApplyHints(DirectCast(m_myHints.Clone(), MySystem.Hints))
    End Sub

    ' ========================================================================================================
    Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)

        Dim myHorPadding As Integer
        myHorPadding = Me.Appearance.Padding.Left + Me.Appearance.Border.LineWidth

        Dim myHorMargin As Integer
        myHorMargin = Me.Appearance.Padding.Right + Me.Appearance.Border.LineWidth

        Dim myWidth As Integer
        ' The border is subtracted twice more on top of the padding. For example, a column 600
        ' wide with side padding 10 and border 2 gives 600 − 12 − 12 − 4 = 572.
        myWidth = column.Width - myHorPadding - myHorMargin - (Me.Appearance.Border.LineWidth * 2)

        Dim myElement As DisplayElement = Nothing
        Dim myStack As DisplayStack = Nothing

        Try

            myElement = New DisplayElement()

            myElement.DataElementIndex = Index
            myElement.DataSectionIndex = column.SectionIndex
            myElement.Width = column.Width
            myElement.BackgroundColor = Me.Appearance.MyBackgroundColor
            myElement.Padding = Me.Appearance.Padding
            myElement.Border = Me.Appearance.Border

            ' This must run before the decoder's height is used below.
            RefreshStructure(myWidth)

            ' Both texts are wrapped to the same width and spacing, with 10 added to the
            ' appearance kerning.
            Dim textLines As TCollection(Of RichTextLine) = RichTextUtilities.GetRichTextLines(Me.TextWorksheet, myWidth, Me.Appearance.Kerning + 10)
            Dim textLinesKey As TCollection(Of RichTextLine) = RichTextUtilities.GetRichTextLines(Me.TextAnswerKey, myWidth, Me.Appearance.Kerning + 10)

            Dim myCount As Integer


            ' Worksheet letters get an over-score only when AnswerLine is set; non-letters never
            ' do.
            If Me.AnswerLine Then

                For Each myTextLine As RichTextLine In textLines
                    For Each letter As RichTextCharacter In myTextLine.Characters
                        If Char.IsLetter(CChar(letter.Text)) Then
                            letter.OverScore = True
                        End If
                        myCount += 1
                    Next
                Next

            End If

            ' Reset so that the key pass indexes AnswerKeyCharacters from its first character.
            myCount = 0

            For Each myLine As RichTextLine In textLinesKey
                For Each letter As RichTextCharacter In myLine.Characters
                    If Char.IsLetter(CChar(letter.Text)) Then
                        letter.OverScore = True
                        ' This relies on the key lines, in order, giving the characters of the
                        ' encoded text one for one. Non-letters also advance the count, so the
                        ' fifth character overall shows the fifth original character above it.
                        letter.UpperKeyText = AnswerKeyCharacters.Substring(myCount, 1)
                    End If
                    myCount += 1
                Next
            Next

            ' The first stack holds the instructions and, when visible, the decoder, which moves
            ' the stack's top down by the decoder height plus its bottom padding.
            myStack = New DisplayStack(myWidth, myHorPadding)

            Me.Instructions.AddToDisplayRow(myStack, Me.Index, Me.Numbering.MyFont, Me.Numbering.MyColor)

            If Me.MyDecoderProperties.Visible = True Then
                Me.Decoder.ElementIndex = Me.Index
                Me.Decoder.SectionIndex = column.SectionIndex
                Me.Decoder.SetLocationLeft(myStack.CurrentLeft, myStack.Width)
                Me.Decoder.SetLocationTop(myStack.CurrentTop)
                myStack.MyItems.Add(DirectCast(Me.Decoder.Clone(), Item))
                myStack.CurrentTop += Me.Decoder.Height + Me.MyDecoderProperties.BottomPadding
                myStack.Height += Me.Decoder.Height + Me.MyDecoderProperties.BottomPadding
            End If

            myElement.DisplayStacks.Add(myStack)

            Dim myLineCountMax As Integer

            ' One display row is made for each line of the longer of the two line lists.
            If textLines.Count >= textLinesKey.Count Then
                myLineCountMax = textLines.Count
            Else
                myLineCountMax = textLinesKey.Count
            End If

            For i As Integer = 0 To (myLineCountMax - 1)
                myStack = New DisplayStack(myWidth, myHorPadding)

                Dim myTextLine As New RichTextLineItem

                myTextLine.MyAnswerLineColor = Appearance.MyAnswerLineColor
                myTextLine.MyAnswerLineWidth = Appearance.MyAnswerLineWidth
                myTextLine.MyAnswerLineDashStyle = Appearance.MyAnswerLineDashStyle
                myTextLine.MyAnswerLineVisibility = Appearance.MyAnswerLineVisibility

                ' When one list is shorter, indexing it throws ArgumentOutOfRangeException and
                ' that half of the row stays empty. When both exist, the worksheet line's height
                ' replaces the key's.
                Try
                    myTextLine.AddCharactersKeyCollection(textLinesKey.Item(i).Characters)
                    myTextLine.Height = textLinesKey(i).Height
                Catch ex As ArgumentOutOfRangeException
                    ' do nothing
                End Try

                Try
                    myTextLine.AddCharactersCollection(textLines.Item(i).Characters)
                    myTextLine.Height = textLines(i).Height
                Catch ex As ArgumentOutOfRangeException
                    ' do nothing
                End Try

                myTextLine.ElementIndex = Me.Index
                myTextLine.SectionIndex = column.SectionIndex
                myTextLine.SetLocationLeft(myStack.CurrentLeft, myWidth)
                ' The line is placed one line-height below the stack top.
                myTextLine.SetLocationTop(myStack.CurrentTop + myTextLine.Height)
                myTextLine.Height = CInt((myTextLine.Height * 1.2))

                ' This leaves room for the answer line above the text. For example, a line height
                ' of 20 becomes 24, and with a spacing of 6 the stack is 24 + 6 + 24 = 54.
                myStack.Height = CInt(myTextLine.Height + Appearance.VerticalSpacing + (myTextLine.Height * 1.0))
                myStack.MyItems.Add(DirectCast(myTextLine.Clone(), Item))

                myElement.Height += myStack.Height

                myElement.DisplayStacks.Add(myStack)
            Next

            ' Top and bottom padding and both border widths are added once, after all rows.
            myElement.Height += (Me.Appearance.Padding.Top + Me.Appearance.Padding.Bottom) + (Me.Appearance.Border.LineWidth * 2)

            column.Height += myElement.Height
            column.Elements.Add(myElement)

        Finally
        End Try
    End Sub

    ' ==========================================================================================================
    Public Overrides Function EditItem(ByVal propertyId As Enumerations.PropertyIdEnumeration) As Boolean
        ' ButtonEditFont2 opens the decoder font picker; every other id goes to the base class.
        Select Case propertyId
            Case PropertyIdEnumeration.ButtonEditFont2
                Return EditMyDecoderFont()
            Case Else
                Return MyBase.EditItem(propertyId)
        End Select
    End Function

    ' ==========================================================================================================
    Private Function EditMyDecoderFont() As Boolean

        Using myPicker As New FormFontDialog
            myPicker.HideColorOption = True
            ' The dialog edits a clone, and the decoder font is replaced only on OK; the return
            ' value says whether it changed.
            myPicker.MyFont = DirectCast(MyDecoderProperties.DecoderFont.Clone(), Font)
            If myPicker.ShowDialog = DialogResult.OK Then
                MyDecoderProperties.DecoderFont = DirectCast(myPicker.MyFont.Clone(), Font)
                Return True
            Else
                Return False
            End If
        End Using

    End Function

    ' ==========================================================================================================
    Public Overrides Function EditBadWords() As Boolean
        Dim result As DialogResult

        Using myOptions As New FormBadWordOptions
            result = myOptions.ShowDialog
            If result = Windows.Forms.DialogResult.OK Then
                ' On OK the whole table is regenerated and the text re-encoded, giving a new
                ' random mapping in the Alphabetic case and a fresh bad-word check. True is
                ' returned either way.
                Me.GenerateNewData()
            End If
        End Using

        Return True
    End Function

    ' ========================================================================================================
    Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
        If (writer Is Nothing) Then Throw New ArgumentNullException("writer")

        writer.WriteStartElement(Me.ElementName, "http://www.zallalor.com")

        ' General properties, then decoder properties, then the base element; ReadElement reads
        ' them back in the same order.
        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = Me.MyDecoderProperties.WriteProperties(writer)

        writer = MyBase.WriteElement(writer)

        writer.WriteEndElement()
        Return writer
    End Function

    ' ========================================================================================================
    Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
        If (writer Is Nothing) Then Throw New ArgumentNullException("writer")

        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = Me.MyDecoderProperties.WriteProperties(writer)
        writer = MyBase.WriteOptions(writer)

        Return writer
    End Function

    ' ==========================================================================================================
    Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
        ' A Nothing iterator leaves every property as it is.
        If (myIterator Is Nothing) Then
        Else
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            Me.MyDecoderProperties.ReadProperties(myIterator)
            MyBase.ReadElement(myIterator)
        End If
    End Sub

    ' ==========================================================================================================
    Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
        ' As in ReadElement, the same order is used, and a Nothing iterator changes nothing.
        If (myIterator Is Nothing) Then
        Else
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            Me.MyDecoderProperties.ReadProperties(myIterator)
            MyBase.ReadOptions(myIterator)
        End If
    End Sub

    Public Overrides Function Clone() As Object
        ' MemberwiseClone is shallow, so the private decoder list, hints and text block are given
        ' their own copies below, and Decoder is replaced with the result of its own Clone.
        Dim newCryptogram As Cryptogram = DirectCast(Me.MemberwiseClone(), Cryptogram)
        ' The base copy is taken before the private fields are replaced below.
        newCryptogram = DirectCast(MyBase.CloneBase(newCryptogram), Cryptogram)

        newCryptogram.m_myDecoder = New TCollection(Of DecoderItem)
        For Each item As DecoderItem In m_myDecoder
            newCryptogram.m_myDecoder.Add(item)
        Next
        newCryptogram.m_myHints = DirectCast(m_myHints.Clone(), MySystem.Hints)
        newCryptogram.m_WorksheetTextBlock = New RichTextBlock
        newCryptogram.m_WorksheetTextBlock.RtfText = m_WorksheetTextBlock.RtfText

        newCryptogram.Decoder = DirectCast(Me.Decoder.Clone, DecodingTable)

        Return newCryptogram
    End Function

End Class
End Namespace
