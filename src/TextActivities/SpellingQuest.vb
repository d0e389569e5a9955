' Builds a spelling worksheet from rich text, where each laid-out line gets one word chosen to be
' shown misspelled and the chosen words fill the word bank. GenerateNewData parses the RTF into
' TextWorksheet, sets m_isGenerated and takes a snapshot of kerning, colour and font.
' AddToDisplayColumn compares that snapshot and the available text width against the current state
' to decide whether to split the lines and run SelectWords again. It then formats worksheet and
' key rows from the same MyTextLines and stacks them into one display element. MyTextLines is
' written to and read from XML, so the chosen words are saved with the activity.
Imports System.Xml.XPath
Imports System.Xml
Imports System.ComponentModel
Imports ZallaLor.VocabularyWF5.MyCollections
Imports System.Drawing
Imports ZallaLor.VocabularyWF5.TextActivities
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Wordlists.WordlistExt
Imports ZallaLor.VocabularyWF5.Wordlists
Imports VisualHint.SmartPropertyGrid

Namespace TextActivities
Public Class SpellingQuest
    Inherits TextActivity

    ''' <summary>
    ''' One WordItem per word picked by SelectWords, cleared and refilled on each selection pass and
    ''' copied into WordBankWords.
    ''' </summary>
    Private ReadOnly m_Wordlist As New TCollection(Of WordItem)
	''' <summary>
	''' Set by GenerateNewData and cleared after the next layout, so newly parsed text always gets
	''' exactly one fresh line split and word selection.
	''' </summary>
	Private m_isGenerated As Boolean
	''' <summary>
	''' These three hold the appearance as it was at the last generate, open or layout; any difference
	''' forces the lines to be split and the words to be picked again.
	''' </summary>
	Private m_currentKerningValue As Integer
	Private m_currentTextColor As Drawing.Color
	Private m_currentFont As Drawing.Font
	''' <summary>
	''' Text width used at the last line split; laying out in a column of any other width forces the
	''' lines to be split and the words to be picked again.
	''' </summary>
	<Browsable(True)> Public Property MyPaddedElementWidth As Integer
	''' <summary>
	''' Lines from the last split, each carrying its selected word and misspelling; both the
	''' worksheet and the answer key rows are formatted from this one collection.
	''' </summary>
	Public MyTextLines As New TCollection(Of RichTextLine)
	Private _badWordOptions As BadWordCheckProperties = New BadWordCheckProperties

    Public Property BadWordOptions As BadWordCheckProperties
        Get
            Return _badWordOptions
        End Get
        Set(value As BadWordCheckProperties)
            _badWordOptions = value
        End Set
    End Property

	''' <summary>
	''' Grid order is base initial properties, then the bad-word options, then the base final
	''' properties.
	''' </summary>
	Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
		GetInitialProperties(propGrid)
        BadWordOptions.GetProperties(propGrid)
        GetFinalProperties(propGrid)
	End Sub

	''' <summary>
	''' The word bank and answer lines are on by default because the student writes each corrected
	''' word on a line to the right.
	''' </summary>
	Public Sub New()
		ElementName = "TextActivities.SpellingQuest"
		Name = "Spelling Quest"

		Instructions.MyText = "In each line of text below there is one word that has been misspelled. Circle the misspelled word and then write the correct spelling of the word on the line on the right side of the page."
		HasWordBank = True

        appearance.HasAnswerLines = True
	End Sub
	''' <summary>
	''' New data is generated before the base call, so the base class works with the freshly parsed
	''' TextWorksheet.
	''' </summary>
	Public Overrides Sub ExerciseSetGenerate()
		GenerateNewData()
		MyBase.ExerciseSetGenerate()
	End Sub
	''' <summary>
	''' Snapshots come from the loaded appearance, so the comparison in AddToDisplayColumn reacts
	''' only to changes made after opening.
	''' </summary>
	Public Overrides Sub SetupAfterOpen()
		m_currentKerningValue = appearance.Kerning
		m_currentTextColor = appearance.MyColor
        m_currentFont = appearance.MyFont
		MyBase.SetupAfterOpen()
	End Sub
	Public Overrides Sub Refresh()
        RefreshColors()
		MyBase.Refresh()
	End Sub
	Public Overrides Sub ExerciseSetUpdate()
		MyBase.ExerciseSetUpdate()
	End Sub
	''' <summary>
	''' Parsing alone does not pick words; m_isGenerated makes the next AddToDisplayColumn split the
	''' text and run SelectWords.
	''' </summary>
	Public Overrides Sub GenerateNewData()
		TextWorksheet = RichTextUtilities.ProcessText(MyRTFText)
		m_isGenerated = True
		m_currentKerningValue = appearance.Kerning
		m_currentTextColor = appearance.MyColor
        m_currentFont = appearance.MyFont
	End Sub
	''' <summary>
	''' Text is regenerated only when the dialog returns OK, but the function returns True whatever
	''' the dialog result.
	''' </summary>
	Public Overrides Function EditBadWords() As Boolean
        Using ui As New FormBadWordOptions
            Dim result As DialogResult = ui.ShowDialog
            If result = DialogResult.OK Then
                GenerateNewData()
            End If
        End Using

        Return True
    End Function
	''' <summary>
	''' Recolours the parsed worksheet with the normal colour and the key colour.
	''' </summary>
	Private Sub RefreshColors()
        TextWorksheet.ApplyColorChange(appearance.MyColor, appearance.MyKeyColor)
	End Sub
	Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)

        ' Each side's padding includes the border width, and spaceForText subtracts the border
        ' twice more; for a 600 column with padding 10 on each side and border 2, left is 12,
        ' right is 12 and spaceForText is 600-12-12-4 = 572.
        Dim LeftPadding As Integer = appearance.Padding.Left + appearance.Border.LineWidth
        Dim RightPadding As Integer = appearance.Padding.Right + appearance.Border.LineWidth
		Dim spaceForText As Integer = column.Width - leftPadding - rightPadding - (appearance.Border.LineWidth * 2)

		Dim x As Integer
		Dim eleDisplay As DisplayElement = Nothing
		Dim objStack As DisplayStack = Nothing

		Try
			eleDisplay = New DisplayElement
			eleDisplay.DataElementIndex = Me.Index
			eleDisplay.DataSectionIndex = column.SectionIndex
            eleDisplay.Width = column.Width
            eleDisplay.BackgroundColor = appearance.MyBackgroundColor
            eleDisplay.Padding = appearance.Padding
            eleDisplay.Border = appearance.Border

			' Any one condition forces a re-split and new word choice. The font is compared by
			' reference, so an equal but different Font object still counts as a change.
			If MyPaddedElementWidth <> spaceforText OrElse _
			 m_isGenerated OrElse m_currentKerningValue <> appearance.Kerning OrElse _
			 m_currentTextColor <> appearance.MyColor OrElse m_currentFont IsNot appearance.MyFont Then
				MyTextLines = RichTextUtilities.GetRichTextLinesForSpellingQuest(TextWorksheet, spaceForText, appearance.kerning)

				' SelectWords sets the selected and misspelled word on each line in place and
				' returns the same collection.
				MyTextLines = SelectWords(MyTextLines)

				MyPaddedElementWidth = spaceForText
				m_isGenerated = False
				m_currentKerningValue = appearance.Kerning
				m_currentTextColor = appearance.MyColor
				m_currentFont = appearance.MyFont
			End If


			'**** the same process occurs in preparation for both the worksheet and the answer key
			Dim workRows As TCollection(Of RichTextLine) = RichTextUtilities.FormatLinesForSpellingQuest(MyTextLines, False, _
			  appearance.MyKeyColor, appearance.Kerning)
			' The key is formatted from the same lines with the key flag set, so row x of both
			' collections comes from the same source line.
			Dim keyRows As TCollection(Of RichTextLine) = RichTextUtilities.FormatLinesForSpellingQuest(MyTextLines, True, _
			   appearance.MyKeyColor, appearance.Kerning)

            If HasWordBank Then
                WordBank.Refresh()
            End If

			objStack = New DisplayStack(spaceForText, leftPadding)
            Instructions.AddToDisplayRow(objStack, Index, Numbering.MyFont, Numbering.MyColor)
			eleDisplay.DisplayStacks.Add(objStack)

			Dim lineitem As RichTextLineItem
            ' Rows run to the longer of the two collections; with 5 worksheet rows and 6 key rows,
            ' 6 rows are built.
            Dim lnumBlankRows As Integer = If(workRows.Count < keyRows.Count, keyRows.Count, workRows.Count)

			For x = 0 To (lnumBlankRows - 1)
				objStack = New DisplayStack(spaceForText, leftPadding)
				lineitem = New RichTextLineItem

                lineItem.MyAnswerLineColor = appearance.MyAnswerLineColor
                lineItem.MyAnswerLineWidth = appearance.MyAnswerLineWidth
                lineItem.MyAnswerLineDashStyle = appearance.MyAnswerLineDashStyle
                lineItem.MyAnswerLineVisibility = appearance.MyAnswerLineVisibility

				' Width and margin-line settings come only from the key row.
				If keyRows.Count > x Then
					lineitem.Width = keyRows.Item(x).Width
					lineItem.MarginLineRight = keyRows.Item(x).MarginLineRight
					lineItem.MarginLineWidth = keyRows.Item(x).MarginLineWidth
				End If

				' When one collection is shorter, the index error is swallowed and that row gets
				' only the other side's characters; when both exist, the worksheet row's height
				' replaces the key row's height.
				Try
					lineItem.AddCharactersKeyCollection(keyRows(x).Characters)
					lineItem.Height = keyRows.Item(x).Height
				Catch ex As ArgumentOutOfRangeException
				End Try

				Try
					lineitem.AddCharactersCollection(workRows.Item(x).Characters)
					lineItem.Height = workRows.Item(x).Height
				Catch ex As ArgumentOutOfRangeException
				End Try

				'********** adding the line to the display stack
				lineItem.ElementIndex = Me.Index
				lineItem.SectionIndex = column.SectionIndex
				lineitem.SetLocationLeft(objStack.CurrentLeft, spaceforText)
				lineItem.SetLocationTop(objStack.CurrentTop)
                ' Each row's stack is the line height plus VerticalSpacing, and that total adds to
                ' the element height.
                objStack.Height = lineItem.Height + appearance.VerticalSpacing
				' A clone of the line item goes into the stack, so every stack holds its own item.
				objStack.MyItems.Add(DirectCast(lineitem.Clone, Items.Item))
				eleDisplay.Height += objStack.Height
				eleDisplay.DisplayStacks.Add(objStack)
			Next

            If HasWordBank Then
                WordBank.AddToDisplayElement(eleDisplay)
            End If

            ' Top and bottom padding and both border widths are added once, after all rows, before
            ' the element's height counts toward the column.
            eleDisplay.Height += (appearance.Padding.Top + appearance.Padding.Bottom + (appearance.Border.LineWidth * 2))
			column.Height += eleDisplay.Height
			column.Elements.Add(DirectCast(eleDisplay.Clone, DisplayElement))

		Finally
		End Try

	End Sub
	''' <summary>
	''' this sub selects the words to be removed for later use
	'''it also creates the wordbank
	''' </summary>
	''' <param name="richTextLines"></param>
	''' <returns>TCollection(of RichTextLine)</returns>
	''' <remarks></remarks>
	Private Function SelectWords(ByVal richTextLines As TCollection(Of RichTextLine)) As TCollection(Of RichTextLine)
		Dim eachRichTextLine As RichTextLine
		Dim word As RichTextWord = Nothing
		Dim randomWordIndex As TCollection(Of Integer) = New TCollection(Of Integer)
		Dim Wordlist As New TCollection(Of String)
		m_Wordlist.Clear()

		' Each line tries its words in random order, first needing more than 3 letters, then more
		' than 2, 1 and 0, and skips any text already picked for an earlier line. For "a cat ran",
		' no word passes the first round, so cat or ran is picked in the second round unless both
		' are already used. A line with no unused word gets no selection.
		For Each eachRichTextLine In richTextLines
			randomWordIndex = Utilities.GetRandomizedIntegers(eachRichTextLine.Words.Count)

			Dim wordSelected As Boolean = False
			Dim currentWordLength As Integer = 3
			Do
				For i As Integer = 0 To randomWordIndex.Count - 1
					Dim randomIndex As Integer = randomWordIndex.Item(i)
					word = eachRichTextLine.Words(randomIndex)
					If word.WordText.Length > currentWordLength Then
						Dim alreadyInList As Boolean = False
						For ii As Integer = 0 To Wordlist.Count - 1
							If word.WordText = Wordlist.Item(ii) Then
								alreadyInList = True
								Exit For
							End If
						Next
						If Not alreadyInList Then
                            eachRichTextLine.SelectedWord = word
                            ' The misspelling is produced by SpellingUtilities from the chosen
                            ' word's text.
                            eachRichTextLine.MisspelledWord = SpellingUtilities.GetMisspelling(word.WordText)
                            Dim wlistItem As New WordItem
							wlistItem.Word = word.WordText
							m_Wordlist.Add(wlistItem)
							Wordlist.Add(word.WordText)
							wordSelected = True
							Exit For
						End If
					End If
				Next
				If wordSelected Then
					Exit Do
				End If
				currentWordLength -= 1
			Loop Until currentWordLength < 1
		Next

		' The word bank is rebuilt only from this pass's picks, in line order.
		WordBankWords.Clear()
		For i As Integer = 0 To m_Wordlist.Count - 1
			WordBankWords.Add(m_Wordlist.Item(i).Word)
		Next
		WordBank.Create(WordbankWords)

		Return richTextLines
	End Function
	''' <summary>
	''' The word bank takes the new font only when the change request includes word banks; the rest
	''' goes to the base class.
	''' </summary>
	Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As Structures.ApplyFormatChange, ByVal newFont As Drawing.Font)
		If applyChangeTo.WordBanks Then WordBank.MyFont = newFont
		MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)
	End Sub
	Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As Structures.ApplyFormatChange, ByVal newColor As Color)
		If applyChangeTo.WordBanks Then WordBank.MyColor = newColor
		MyBase.ApplyGlobalFontColorChange(applyChangeTo, newColor)
	End Sub
	''' <summary>
	''' Writes the General properties, then the TextLines collection, then the base content, all
	''' inside one element; ReadElement reads the sections in the same order.
	''' </summary>
	Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter

        If writer Is Nothing Then
            Throw New System.ArgumentNullException("writer")
        End If

        writer.WriteStartElement(ElementName, "http://www.zallalor.com")
        Writer = XmlUtilities.WriteProperties(writer, Me, "General")

		Writer = MyTextLines.WriteXml(writer, "TextLines")

		'********  This should produce any limit attributes and the word bank element
		Writer = MyBase.WriteElement(writer)

        writer.WriteEndElement()

        Return writer
    End Function
    ''' <summary>
    ''' Options hold only the General properties and the base options, without the text lines.
    ''' </summary>
    Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then
            Throw New System.ArgumentNullException("writer")
        End If


        writer = XmlUtilities.WriteProperties(writer, Me, "General")
        writer = MyBase.WriteOptions(writer)

        Return writer
    End Function
    ''' <summary>
    ''' A Nothing iterator leaves the activity unchanged.
    ''' </summary>
    Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
		If myIterator IsNot Nothing Then
			'**************** general element details and instructions
            XmlUtilities.ReadProperties(myIterator, Me, "General")

			MyTextLines.ReadXml(myIterator, "TextLines", "TextActivities.RichTextLine")
			MyBase.ReadElement(myIterator)
		End If
	End Sub

    Public Overrides Sub ReadOptions(myIterator As XPath.XPathNodeIterator)
        If myIterator IsNot Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            MyBase.ReadOptions(myIterator)
        End If
    End Sub
    ''' <summary>
    ''' MemberwiseClone copies field references, so this method itself does not duplicate
    ''' MyTextLines or m_Wordlist; the shallow copy is then passed through CloneBase.
    ''' </summary>
    Public Overrides Function Clone() As Object
		Dim pNew As SpellingQuest = DirectCast(Me.MemberwiseClone(), SpellingQuest)
		pNew = DirectCast(MyBase.CloneBase(pNew), SpellingQuest)
		Return pNew
	End Function

End Class
End Namespace
