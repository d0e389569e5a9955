' Builds a dictation worksheet from the activity's text by removing every Nth word, where N is
' Increment, and collecting the removed words into the word bank. GenerateNewData works on a
' throwaway RichTextBox. It counts words across spaces and line feeds, and replaces each chosen
' word with an optional marker followed by the word in colour. ReorderNumbering then turns each
' marker into a running number before the text goes to RichTextUtilities.ProcessTextForCloze.
' Generation runs before the base class on ExerciseSetGenerate and SetupAfterOpen, and the XML
' methods handle a "General" property group before deferring to the base.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Structures
Imports VisualHint.SmartPropertyGrid

Namespace TextActivities
    Public Class Dictation
        Inherits TextActivity

        <Browsable(True), PropertyValueDisplayedAs("", "")>
        Public Property ShowNumbering() As Boolean
            Get
                Return _showNumbering
            End Get
            Set(ByVal value As Boolean)
                _showNumbering = value
            End Set
        End Property
        Private _showNumbering As Boolean = True

        ''' <summary>
        ''' Passed to ProcessTextForCloze as the answer-line length. The validator keeps it between
        ''' 1 and 15.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 15)>
        Public Property LineLength() As Integer
            Get
                Return _lineLength
            End Get
            Set(ByVal value As Integer)
                _lineLength = value
            End Set
        End Property
        Private _lineLength As Integer = 10

        ''' <summary>
        ''' Sets how often a word is removed. With 3, the third word is taken, and then every third
        ''' word after each removal. The validator keeps it between 1 and 10.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 1, 10)>
        Public Property Increment() As Integer
            Get
                Return _increment
            End Get
            Set(ByVal value As Integer)
                _increment = value
            End Set
        End Property
        Private _increment As Integer = 3


#Region " Category Properties "
        ''' <summary>
        ''' Appends the three dictation rows to the enumerator returned by GetInitialProperties, so
        ''' they land between the base class's opening rows and the ones GetFinalProperties adds at
        ''' the end.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim e As PropertyEnumerator
            Dim myEnum As PropertyEnumerator = GetInitialProperties(propGrid)

            'general
            e = Nothing
            e = propGrid.AppendProperty(myEnum, 2, "Show Numbering", Me, "ShowNumbering", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            e.Property.Value.Look = New PropertyCheckboxLook
            e.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            e.Property.Comment = "Determine whether the missing words are numbered."
            e = propGrid.AppendProperty(myEnum, 4, "Increment", Me, "Increment", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            e.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            e.Property.Comment = "Determine the frequency of words removed. For example, 1 = every word, 2 = every second word, etc. Valid values: 1 to 10"
            'appearance
            e = propGrid.AppendProperty(myEnum, 4, "Answer Line Length", Me, "LineLength", "")
            e.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            e.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            e.Property.Comment = "Set the minimum length of the answer lines based on character width and font size. To automatically set lines relative to word length set to smallest value. Valid range: 1 to 15"
            GetFinalProperties(propGrid)
        End Sub
#End Region

        ''' <summary>
        ''' ElementName is also the XML element that WriteElement opens, so changing it changes the
        ''' saved element name.
        ''' </summary>
        Public Sub New()
            MyBase.ElementName = "TextActivities.Dictation"
            MyBase.Name = "Dictation"
            MyBase.HasWordBank = True

            MyBase.Appearance.HasAnswerLines = True

            MyBase.Instructions.MyText = "This is a dictation exercise. Fill in the spaces provided as the text is read to you. The exercise will be be marked for both spelling and grammar. To help you check your spelling, a word list has been provided."

            MyBase.WordBank.Numbering = AnswerBankNumberingEnumeration.None
        End Sub

#Region "Exercise Set Generate Update"

        ''' <summary>
        ''' Regenerates the word bank and worksheet text before the base runs, so the base works
        ''' with output that reflects the current settings.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            Me.GenerateNewData()
            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' After a document is opened, the removed words and worksheet text are rebuilt from the
        ''' text and settings before the base setup runs.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            Me.GenerateNewData()
            MyBase.SetupAfterOpen()
        End Sub

        Public Overrides Sub ExerciseSetUpdate()
            MyBase.ExerciseSetUpdate()
        End Sub

#End Region

#Region "Content Generation"
        ''' <summary>
        ''' Copies the text into a hidden RichTextBox and walks it character by character, replacing
        ''' every Increment-th word with the marker plus the word. Each removed word is recorded in
        ''' a ListBox, so word-bank order follows text order. Both controls are disposed when
        ''' generation ends.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            Using tempListBox As New ListBox
                Using tempRTBox As New RichTextBox
                    Dim originalString As String = String.Empty
                    Dim removeString As String = String.Empty
                    Dim max As Integer = Increment
                    Dim newText As String
                    Dim marker As String = String.Empty
                    '** remove all separators but keep certain characters such as hyphens and apostrophes
                    Dim newSep As String = FormWorkspace.AppSettings.LangScript & "'-’"
                    '** determine Numbering
                    Dim markerLength As Integer
                    ' Numbered output uses "[§]", which ReorderNumbering later numbers. Without
                    ' numbering, Increment 1 gets two spaces and other increments get no marker.
                    ' markerLength holds the marker's character count and is used to step past the
                    ' inserted text.
                    If ShowNumbering = True Then
                        marker = "[§]"
                        markerLength = 3
                    Else
                        If Increment = 1 Then
                            marker = "  "
                            markerLength = 2
                        Else
                            marker = String.Empty
                            markerLength = 0
                        End If
                    End If
                    '** enable option of pasting in RTF or plain text
                    Try
                        ' Setting Rtf throws when MyRtfText is not valid RTF. In that case plain
                        ' MyText is used instead, so generation continues without formatting.
                        tempRTBox.Rtf = Me.MyRtfText
                    Catch ex As Exception
                        tempRTBox.Text = Me.MyText
                    End Try

                    ' wordCount starts at 1, so the first word already counts as word one. OwlFlag
                    ' is True after a space or line feed, so a run of several blanks raises the
                    ' count only once.
                    Dim wordCount As Integer = 1
                    Dim OwlFlag As Boolean
                    Dim cCount As Integer
                    Do While cCount < tempRTBox.TextLength - 1
                        tempRTBox.Select(cCount, 1)
                        originalString = tempRTBox.SelectedText
                        'WordBank item is named 'removeString' to avoid confusion
                        If originalString = Convert.ToChar(Keys.Space) Or
                            originalString = Convert.ToChar(Keys.LineFeed) Then
                            If OwlFlag = False Then
                                wordCount = wordCount + 1
                                OwlFlag = True
                            End If
                        Else
                            OwlFlag = False
                            ' Once enough word boundaries have passed, the first character found
                            ' in newSep starts the word to remove. A leading character outside
                            ' newSep, such as a quote mark, is skipped and the next one is tried.
                            If wordCount >= max Then
                                Dim start As Integer = 0
                                '** determine the word to be removed
                                Dim removeIndex As Integer = newSep.IndexOf(originalString.ToLower(CultureInfo.CurrentCulture), StringComparison.OrdinalIgnoreCase)
                                If removeIndex <> -1 Then
                                    Dim start_save As Integer = cCount
                                    Dim mid As Integer = 0
                                    ' Measures the word by reading up to 31 characters while they
                                    ' stay in newSep, stopping at the end of the text. mid ends as
                                    ' the word length, so a longer word is cut at 31 characters.
                                    For mCount As Integer = cCount To cCount + 30
                                        If mCount > tempRTBox.Text.Length - 1 Then
                                            Exit For
                                        End If
                                        removeString = tempRTBox.Text.Substring(mCount, 1)
                                        removeIndex = newSep.IndexOf(removeString.ToLower(CultureInfo.CurrentCulture), StringComparison.OrdinalIgnoreCase)
                                        If removeIndex = -1 Then
                                            Exit For
                                        End If
                                        mid = mid + 1
                                    Next mCount
                                    tempRTBox.SelectionStart = start_save
                                    tempRTBox.SelectionLength = mid
                                    removeString = tempRTBox.SelectedText
                                    If removeString.Length < start Then
                                        cCount += (removeString.Length - 1)
                                        cCount += 1
                                        Continue Do
                                    Else
                                        tempListBox.Items.Add(removeString)
                                        ' Replacing the selection inserts the marker before the
                                        ' word. The word alone is then reselected, shifted by
                                        ' markerLength, and coloured. For example, with numbering
                                        ' on, "cat" at index 10 becomes "[§]cat" and indices 13 to
                                        ' 15 are coloured.
                                        tempRTBox.SelectedText = marker & removeString
                                        tempRTBox.SelectionStart = start_save + markerLength
                                        tempRTBox.SelectionLength = mid
                                        tempRTBox.SelectionColor = Color.FromArgb(209, 9, 19)

                                        ' Moves cCount to the last inserted character, so the
                                        ' increment below lands just after the word. Resetting
                                        ' wordCount to 0 means the next removal needs Increment
                                        ' more word boundaries.
                                        cCount += (removeString.Length - 1 + markerLength)
                                        wordCount = 0
                                    End If
                                End If
                            End If
                        End If
                        cCount += 1
                    Loop

                    'populate WordBankWords
                    Me.WordBankWords.Clear()
                    ' Word bank entries are rebuilt in the order the words were removed, which is
                    ' the same order in which ReorderNumbering numbers the markers.
                    For newCount = 0 To tempListBox.Items.Count - 1
                        Me.WordBankWords.Add(CStr(tempListBox.Items(newCount)))
                    Next newCount
                    ' The worksheet and the answer key are both produced from the same numbered
                    ' RTF, using the appearance font settings and LineLength.
                    newText = ReorderNumbering(tempRTBox.Rtf)
                    Me.TextWorksheet = RichTextUtilities.ProcessTextForCloze(newText, Me.Appearance.MyFont, Me.Appearance.AllowFontOverride, Me.Appearance.AllowFontSizeOverride, Me.Appearance.AllowFontStyleOverride, Me.LineLength)
                    Me.TextAnswerKey = RichTextUtilities.ProcessTextForCloze(newText, Me.Appearance.MyFont, Me.Appearance.AllowFontOverride, Me.Appearance.AllowFontSizeOverride, Me.Appearance.AllowFontStyleOverride, Me.LineLength)
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Replaces each "§" in turn with 1, 2, 3 and so on, so the "[§]" markers become "[1]",
        ''' "[2]" and onward. Inserted digits are never "§", so stepping one character forward after
        ''' a replacement keeps the count correct even past nine.
        ''' </summary>
        Private Shared Function ReorderNumbering(ByVal rtf As String) As String
            Using tRtb As New RichTextBox
                Dim originalString As String = String.Empty
                tRtb.Rtf = rtf
                Dim count As Integer
                Dim cCount As Integer
                Do While cCount < tRtb.TextLength - 1
                    tRtb.Select(cCount, 1)
                    originalString = tRtb.SelectedText
                    Dim currentColor As Color = tRtb.SelectionColor
                    If originalString = "§" Then
                        count = count + 1
                        tRtb.SelectedText = CStr(count)
                    End If
                    cCount += 1
                Loop
                Return tRtb.Rtf
            End Using
        End Function

#End Region

        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As System.Drawing.Font)
            ' The word bank font follows a global change only when WordBanks is selected. The base
            ' call then applies the rest of the change.
            If applyChangeTo.WordBanks Then MyBase.WordBank.MyFont = newFont
            MyBase.ApplyGlobalFontChange(applyChangeTo, newFont)
        End Sub
        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As System.Drawing.Color)
            ' As with the font, the word bank colour changes only when WordBanks is selected,
            ' before the base applies the rest.
            If applyChangeTo.WordBanks Then MyBase.WordBank.MyColor = newColor
            MyBase.ApplyGlobalFontColorChange(applyChangeTo, newColor)
        End Sub

#Region "Xml"
        ''' <summary>
        ''' Opens the element named by ElementName, writes the "General" properties, lets the base
        ''' write its content inside the same element, and then closes it, so the base output is
        ''' nested within this element.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer.WriteStartElement(MyBase.ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()

            Return writer
        End Function
        ''' <summary>
        ''' Writes the same "General" group as WriteElement, but with no enclosing element, then
        ''' appends the base options.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            writer = MyBase.WriteOptions(writer)

            Return writer
        End Function

        ''' <summary>
        ''' Mirrors WriteElement by reading "General" first and then the base content. A Nothing
        ''' iterator reads nothing.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")

                MyBase.ReadElement(myIterator)
            End If
        End Sub
        Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "General")

                MyBase.ReadOptions(myIterator)
            End If
        End Sub

        Public Overrides Function Clone() As Object
            Dim clsCopyClass As Dictation
            ' MemberwiseClone gives a shallow copy of this object's fields. That copy is passed
            ' through CloneBase, and CloneBase's result is what gets returned.
            clsCopyClass = MemberwiseClone()
            clsCopyClass = CloneBase(clsCopyClass)
            Return clsCopyClass
        End Function
#End Region

    End Class

End Namespace
