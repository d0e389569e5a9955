' Builds a sentence match-up worksheet. It picks sentences from a pool and splits each at a space
' near its middle. It then shuffles the endings and stores one value set per row, pairing a
' beginning with whichever ending now sits on that row, plus the zero-based row of the correct
' ending. Each value set becomes a SentenceMatchupsExercise with four keyed labels and an answer
' line; the order of calls must be GenerateNewData, then CreateExercises, then CreateStructure,
' then RefreshStructure, then the width and location calls, because labels exist only after
' CreateStructure and widths only after RecalculateDimensions. Value sets are written to XML and
' read back on open, and the exercises are then rebuilt from them without generating new data.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Xml.XPath

Imports ZallaLor.VocabularyWF5.Activities
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Sentences

    Public Class SentenceMatchups
        Inherits SentenceActivity

        ''' <summary>
        ''' Holds one entry per worksheet row; CreateExercises builds the items from it, and
        ''' WriteElement/ReadElement persist it.
        ''' </summary>
        Private _valueSets As New TCollection(Of SentenceMatchupsValueSet)

        Public ReadOnly Property ValueSets As TCollection(Of SentenceMatchupsValueSet)
            Get
                Return Me._valueSets
            End Get
        End Property

        ''' <summary>
        ''' Shows both the initial and the final property groups supplied by the base class; a null
        ''' grid throws before either is touched.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)

            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Me.GetInitialProperties(propGrid)
            Me.GetFinalProperties(propGrid)

        End Sub

        Public Sub New()


            Me.ElementName = "Sentences.SentenceMatchups"

            Me.Name = "Sentence Match-Ups"

            Me.Instructions.MyText = "Find the matching part for each incomplete sentence."

            Me.Appearance.HasAnswerLines = True

        End Sub

        ''' <summary>
        ''' Order matters: fresh value sets first, then one item per set, then each item's labels,
        ''' and only then the base-class step.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            Me.GenerateNewData()
            Me.CreateExercises()
            Me.CreateStructure()
            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' After opening, the value sets already come from ReadElement, so no new data is
        ''' generated; newly built labels have no text or font until RefreshStructure fills them.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            Me.CreateExercises()
            Me.CreateStructure()
            Me.RefreshStructure()
            MyBase.SetupAfterOpen()
        End Sub

        ''' <summary>
        ''' The base refresh runs first, then current Appearance and Numbering settings are pushed
        ''' into every item's labels.
        ''' </summary>
        Public Overrides Sub Refresh()
            MyBase.Refresh()
            Me.RefreshStructure()
        End Sub

        Public Overrides Sub ExerciseSetUpdate()
            MyBase.ExerciseSetUpdate()
        End Sub


        ''' <summary>
        ''' Takes NumberOfQuestions clones from SentencePool, by random or non-random indices,
        ''' splits each into two parts, shuffles the endings and records for each beginning where
        ''' its ending landed.
        ''' </summary>
        Public Overrides Sub GenerateNewData()

            Dim sentences As New TCollection(Of Sentence)

            Dim targetRows As ArrayList = Nothing

            If Me.Randomized Then

                targetRows = Utilities.GetRandomIndexArray(Me.SentencePool.Count, Me.NumberOfQuestions)

                ' If the index array does not hold exactly NumberOfQuestions entries, no sentence
                ' is taken at all, and the safety sentence below becomes the only row.
                If targetRows.Count = Me.NumberOfQuestions Then

                    For itemCounter As Integer = 0 To Me.NumberOfQuestions - 1

                        Dim i As Integer = CInt(targetRows(itemCounter))
                        sentences.Add(CType(Me.SentencePool(i).Clone, Sentence))

                    Next

                End If

            Else

                targetRows = Utilities.GetNonRandomIndexArray(Me.SentencePool.Count, Me.NumberOfQuestions)

                If targetRows.Count = Me.NumberOfQuestions Then

                    For itemCounter As Integer = 0 To Me.NumberOfQuestions - 1

                        Dim i As Integer = CInt(targetRows(itemCounter))
                        sentences.Add(CType(Me.SentencePool(i).Clone, Sentence))

                    Next

                End If

            End If

            ' Guarantees at least one row, so the later loops and the split never run on an empty
            ' set.
            If sentences.Count = 0 Then

                sentences.Add(SentenceUtilities.GetSafetySentence)

            End If

            Me.DuplicateCount = 0

            ' Cleared before the loop so IsDuplicate compares each new row only with rows of this
            ' generation.
            Me.ValueSets.Clear()

            Dim sentenceText As String = String.Empty

            Dim beginnings As New TCollection(Of SentenceMatchupsPart)
            Dim endings As New TCollection(Of SentenceMatchupsPart)

            For Each sn In sentences

                ' Trimmed first so the split position and both substrings are measured on the same
                ' text.
                sentenceText = sn.OriginalText.Trim

                Dim splitPosition As Integer = GetSplitPosition(sentenceText)

                Dim beginning As New SentenceMatchupsPart
                ' The space at splitPosition goes to the ending. For "The cat sat down" (length
                ' 16, middle 8) the split is 7, giving "The cat" and " sat down", which is trimmed
                ' later.
                beginning.SentencePart = sentenceText.Substring(0, splitPosition)
                beginnings.Add(beginning)

                Dim ending As New SentenceMatchupsPart
                ending.SentencePart = sentenceText.Substring(splitPosition)
                ' Records the row of the matching beginning; it travels with the part object
                ' through the shuffle.
                ending.OriginalIndex = beginnings.Count - 1
                endings.Add(ending)

            Next

            endings = ScrambleEndings(endings)

            ' For beginning i, finds the ending whose OriginalIndex is i and stores its
            ' post-shuffle row. If beginning 0's ending landed on row 2, MatchIndex is 2, and the
            ' key label later shows GetLetterForNumber(3).
            For i As Integer = 0 To beginnings.Count - 1

                For j As Integer = 0 To endings.Count - 1

                    If endings(j).OriginalIndex = i Then

                        beginnings(i).MatchIndex = endings(j).ScrambledIndex
                        Exit For

                    End If

                Next

            Next

            Dim valueSet As SentenceMatchupsValueSet

            ' Row i pairs beginning i with shuffled ending i. Answer is the row of beginning i's
            ' true ending, and Match is i, the letter printed beside ending i.
            For i As Integer = 0 To beginnings.Count - 1

                Dim beginning As SentenceMatchupsPart = beginnings(i)
                Dim ending As SentenceMatchupsPart = endings(i)

                valueSet = New SentenceMatchupsValueSet
                valueSet.SentenceBeginning = beginning.SentencePart.Trim
                valueSet.SentenceEnding = ending.SentencePart.Trim
                valueSet.Answer = beginning.MatchIndex
                valueSet.Match = i

                ' Checked before Add, so a row is compared only with rows already stored.
                If Me.IsDuplicate(valueSet) Then
                    Me.DuplicateCount += 1
                End If

                Me.ValueSets.Add(valueSet)

            Next

            If Me.DuplicateCount > 0 Then
                Me.IsDuplicates = True
            End If


        End Sub

        ''' <summary>
        ''' Returns true when some stored row has the same beginning text and some stored row, not
        ''' necessarily the same one, has the same ending text; with no stored rows it returns
        ''' false.
        ''' </summary>
        Private Function IsDuplicate(ByVal valueSet As SentenceMatchupsValueSet) As Boolean

            Dim matchedBeginning As Boolean
            Dim matchedEnding As Boolean

            For i As Integer = 0 To Me.ValueSets.Count - 1

                If Me.ValueSets(i).SentenceBeginning = valueSet.SentenceBeginning Then
                    matchedBeginning = True
                    Exit For
                End If

            Next

            For i As Integer = 0 To Me.ValueSets.Count - 1
                If Me.ValueSets(i).SentenceEnding = valueSet.SentenceEnding Then
                    matchedEnding = True
                    Exit For
                End If
            Next

            If matchedBeginning AndAlso matchedEnding Then Return True

            Return False

        End Function

        ''' <summary>
        ''' Returns the index of the last space at or before the middle of the text, or failing that
        ''' the first space; text with fewer than two space-separated pieces gives 0, so the
        ''' beginning is empty and the ending is the whole text.
        ''' </summary>
        Private Shared Function GetSplitPosition(ByVal sentenceText As String) As Integer

            Dim numberOfWords As Integer = SentenceMatchups.WordsInSentence(sentenceText)

            If numberOfWords < 2 Then Return 0

            Dim middlePosition As Integer = sentenceText.Length \ 2
            Dim spaceFound As Integer

            Dim c As String = String.Empty

            ' Scans backward from the middle. For "Antidisestablishment is" (length 23, middle 11)
            ' no space is found, so spaceFound stays 0 and the forward scan below finds 20.
            For i As Integer = middlePosition To 0 Step -1
                c = sentenceText.Substring(i, 1)
                If c = " " Then
                    spaceFound = i
                    Exit For
                End If
            Next

            If spaceFound = 0 Then

                For i As Integer = 0 To sentenceText.Length - 1
                    c = sentenceText.Substring(i, 1)
                    If c = " " Then
                        spaceFound = i
                        Exit For
                    End If
                Next

            End If

            Return spaceFound

        End Function

        ''' <summary>
        ''' Counts pieces between single spaces, so repeated spaces add empty pieces to the count.
        ''' </summary>
        Private Shared Function WordsInSentence(ByVal sentenceText As String) As Integer

            Dim words() As String = Split(sentenceText, " ")
            Return words.Length

        End Function

        ''' <summary>
        ''' Builds a new list reading the endings at the positions GetRandomizedIntegers lists, then
        ''' stamps each part with its new position; the same part objects are reused, so
        ''' OriginalIndex is kept.
        ''' </summary>
        Private Shared Function ScrambleEndings(ByVal endings As TCollection(Of SentenceMatchupsPart)) As TCollection(Of SentenceMatchupsPart)

            Dim randomIndexes As TCollection(Of Integer) = Utilities.GetRandomizedIntegers(endings.Count)
            Dim scrambled As New TCollection(Of SentenceMatchupsPart)

            For i As Integer = 0 To endings.Count - 1

                scrambled.Add(endings(randomIndexes(i)))

            Next

            For i As Integer = 0 To scrambled.Count - 1

                scrambled(i).ScrambledIndex = i

            Next

            Return scrambled

        End Function

        ''' <summary>
        ''' Rebuilds Items from scratch, one exercise per value set, with ExerciseIndex equal to the
        ''' row.
        ''' </summary>
        Public Sub CreateExercises()

            Dim item As SentenceMatchupsExercise = Nothing

            Me.Items.Clear()

            Try

                For i As Integer = 0 To Me.ValueSets.Count - 1

                    item = New SentenceMatchupsExercise(Me.ValueSets(i))
                    item.ExerciseIndex = i
                    Me.Items.Add(item)

                Next

            Finally

            End Try

        End Sub

        Public Sub CreateStructure()

            For Each item As ActivityItem In Me.Items
                item.CreateStructure()
            Next

        End Sub

        ''' <summary>
        ''' The formatting pass runs over all items before any dimensions are computed, so label
        ''' text and font are set before heights are measured.
        ''' </summary>
        Public Sub RefreshStructure()

            For Each item As SentenceMatchupsExercise In Me.Items
                item.RefreshStructureFormat(Me.Appearance.MyFont, Me.Appearance.MyColor, Me.Appearance.MyKeyColor, Me.Appearance.MyAnswerLineColor, Me.Appearance.MyAnswerLineWidth, Me.Appearance.MyAnswerLineVisibility, Me.Appearance.MyAnswerLineDashStyle)
                item.RefreshExerciseNumber(Me.Numbering.MyFont, Me.Numbering.MyColor)
            Next

            For Each _item As SentenceMatchupsExercise In Me.Items
                _item.CalculateDimensions()
            Next

        End Sub

        ''' <summary>
        ''' Finds the widest answer label so every row uses the same letter-column width, narrows
        ''' the text labels to match, then sizes the answer lines.
        ''' </summary>
        Public Overrides Sub AdjustQuestionsToFitColumnWidth(ByVal columnWidth As Integer)

            Dim maxAnswerWidth As Integer

            For Each item As SentenceMatchupsExercise In Me.Items
                Dim thisAnswerWidth As Integer = item.AcquireAnswerLabelWidth
                If thisAnswerWidth > maxAnswerWidth Then
                    maxAnswerWidth = thisAnswerWidth
                End If
            Next

            For Each item As SentenceMatchupsExercise In Me.Items
                item.RecalculateDimensions(columnWidth, maxAnswerWidth)
            Next

            Me.SetAnswerLines()

        End Sub

        ''' <summary>
        ''' Gives every item's answer line the width of the widest answer label; after
        ''' RecalculateDimensions all those labels already share that width.
        ''' </summary>
        Public Sub SetAnswerLines()

            Dim maxAnswerWidth As Integer

            For Each item As SentenceMatchupsExercise In Me.Items
                Dim thisAnswerWidth As Integer = item.AcquireAnswerLabelWidth
                If thisAnswerWidth > maxAnswerWidth Then
                    maxAnswerWidth = thisAnswerWidth
                End If
            Next

            For Each item As SentenceMatchupsExercise In Me.Items
                item.AnswerLineWidth = maxAnswerWidth
            Next

        End Sub

        ''' <summary>
        ''' Writes General properties, then ValueSets, then the base content, all inside one
        ''' element; ReadElement reads the same sections.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter

            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer.WriteStartElement(Me.ElementName, "http://www.zallalor.com")

            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            writer = Me.ValueSets.WriteXml(writer, "ValueSets")

            writer = MyBase.WriteElement(writer)

            writer.WriteEndElement()

            Return writer

        End Function

        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter

            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            writer = MyBase.WriteOptions(writer)

            Return writer

        End Function

        ''' <summary>
        ''' A null iterator is ignored silently; value sets are read as
        ''' "Sentences.SentenceMatchupsValueSet" elements into the collection.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)

            If myIterator Is Nothing Then Exit Sub

            XmlUtilities.ReadProperties(myIterator, Me, "General")

            Me.ValueSets.ReadXml(myIterator, "ValueSets", "Sentences.SentenceMatchupsValueSet")

            MyBase.ReadElement(myIterator)

        End Sub


        Public Overrides Sub ReadOptions(ByVal myIterator As XPathNodeIterator)

            If myIterator Is Nothing Then Exit Sub

            XmlUtilities.ReadProperties(myIterator, Me, "General")

            MyBase.ReadOptions(myIterator)

        End Sub

        ''' <summary>
        ''' MemberwiseClone alone would leave both activities pointing at one value-set collection,
        ''' so the clone gets its own collection from ValueSets.Clone before the base state is
        ''' cloned.
        ''' </summary>
        Public Overrides Function Clone() As Object

            Dim activity As SentenceMatchups = CType(Me.MemberwiseClone, SentenceMatchups)

            activity._valueSets = CType(Me.ValueSets.Clone, TCollection(Of SentenceMatchupsValueSet))

            activity = CType(Me.CloneBase(activity), SentenceMatchups)

            Return activity

        End Function

    End Class


    ''' <summary>
    ''' One worksheet row: key letter, sentence beginning, row letter, sentence ending and an answer
    ''' line under the key letter.
    ''' </summary>
    Public Class SentenceMatchupsExercise
        Inherits ActivityItem

#Region "Classes"

        ''' <summary>
        ''' Labels are looked up by the keys "answer", "beginning", "match" and "ending", which
        ''' exist only after CreateStructure.
        ''' </summary>
        Private m_labels As New XLabelCollection
        Private m_line As New XLine

#End Region

#Region "Variables"

        Private m_valueSet As New SentenceMatchupsValueSet

        ''' <summary>
        ''' Gap between the beginning half and the match letter; m_answerSpacing is the gap between
        ''' a letter box and the text beside it.
        ''' </summary>
        Private m_columnSpacing As Integer = 16

        Private m_answerWidth As Integer
        Private m_answerSpacing As Integer = 5

#End Region

        ''' <summary>
        ''' Keeps the value set passed in, replacing the one created by the field initializer.
        ''' </summary>
        Public Sub New(ByVal valueSet As SentenceMatchupsValueSet)
            m_valueSet = valueSet
        End Sub

        ''' <summary>
        ''' Clears the labels first, so calling it again does not add a second set; the two letter
        ''' labels are centred and boxed, and the two text labels are left-aligned.
        ''' </summary>
        Public Overrides Sub CreateStructure()

            ' create answer number label
            ' create statement label

            Me.m_labels.Clear()

            Dim answerLabel As XLabel = Nothing
            Dim beginningLabel As XLabel = Nothing
            Dim matchLabel As XLabel = Nothing
            Dim endingLabel As XLabel = Nothing

            Try

                answerLabel = New XLabel
                answerLabel.Alignment = StringAlignment.Center
                answerLabel.DrawInRectangle = True
                Me.m_labels.Add(answerLabel, "answer")

                beginningLabel = New XLabel
                beginningLabel.Alignment = StringAlignment.Near
                Me.m_labels.Add(beginningLabel, "beginning")

                matchLabel = New XLabel
                matchLabel.Alignment = StringAlignment.Center
                matchLabel.DrawInRectangle = True
                Me.m_labels.Add(matchLabel, "match")

                endingLabel = New XLabel
                endingLabel.Alignment = StringAlignment.Near
                Me.m_labels.Add(endingLabel, "ending")

            Finally

            End Try

        End Sub

        ''' <summary>
        ''' Fills the label texts and fonts and measures them, then sets colours and the answer-line
        ''' style; a null font falls back to a 12-point sans-serif font.
        ''' </summary>
        Public Sub RefreshStructureFormat(ByVal myFont As Font, ByVal myColor As Color, ByVal keyColor As Color, ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, ByVal answerLineVisibility As Boolean, ByVal answerLineDashStyle As DashStyle)

            ' text

            If myFont Is Nothing Then myFont = FontUtilities.GetFullStyleSansSerifFont(12)
            Me.Color = myColor
            Me.Font = myFont

            ' Answer and Match are zero-based rows, so 1 is added before conversion to a letter.
            Me.m_labels("answer").Text = Utilities.GetLetterForNumber(Me.m_valueSet.Answer + 1)
            Me.m_labels("beginning").Text = Me.m_valueSet.SentenceBeginning
            Me.m_labels("match").Text = Utilities.GetLetterForNumber(Me.m_valueSet.Match + 1)
            Me.m_labels("ending").Text = Me.m_valueSet.SentenceEnding

            For Each label As XLabel In Me.m_labels
                label.Font = myFont
                label.CalculateDimensions()
            Next

            ' Only the key letter takes keyColor; the other three labels take the text colour.
            Me.m_labels("answer").Color = keyColor

            Me.m_labels("beginning").Color = myColor
            Me.m_labels("ending").Color = myColor
            Me.m_labels("match").Color = myColor

            ' answer line
            Me.m_line.Color = answerLineColor
            Me.m_line.Width = answerLineWidth
            Me.m_line.Visible = answerLineVisibility
            Me.m_line.DashStyle = answerLineDashStyle

        End Sub

        ''' <summary>
        ''' Only the height is computed here; widths are set later by RecalculateDimensions.
        ''' </summary>
        Public Overrides Sub CalculateDimensions()

            Me.CalculateInnerHeight()

        End Sub

        Public Overloads Sub RecalculateDimensions(ByVal columnWidth As Integer, ByVal answerWidth As Integer)

            ' Half the space after the numbering area, less half the column gap. With columnWidth
            ' 500 and numbering width 40 this gives 230 - 8 = 222, and with an answer width of 20
            ' each text label gets 222 - 20 - 5 = 197.
            Dim textWidth As Integer = (columnWidth - MyBase.ExerciseNumberingAreaWidth) \ 2 - Me.m_columnSpacing \ 2

            Me.m_answerWidth = answerWidth
            Me.m_labels("answer").Width = answerWidth
            Me.m_labels("match").Width = answerWidth

            ' The height is recomputed after the width changes so that wrapping reflects the new
            ' width.
            Me.m_labels("beginning").Width = textWidth - answerWidth - Me.m_answerSpacing
            Me.m_labels("beginning").CalculateHeight()

            Me.m_labels("ending").Width = textWidth - answerWidth - Me.m_answerSpacing
            Me.m_labels("ending").CalculateHeight()

            Me.InnerWidth = columnWidth - MyBase.ExerciseNumberingAreaWidth
            Me.OuterWidth = columnWidth

            Me.CalculateInnerHeight()

        End Sub

        ''' <summary>
        ''' The row height is the taller of the two text labels; the letter labels do not affect it.
        ''' </summary>
        Private Sub CalculateInnerHeight()

            If Me.m_labels("beginning").Height > Me.m_labels("ending").Height Then
                Me.InnerHeight = Me.m_labels("beginning").Height
            Else
                Me.InnerHeight = Me.m_labels("ending").Height
            End If

        End Sub

        ''' <summary>
        ''' Lays out from left to right: answer box, beginning, column gap, match box, ending. It
        ''' relies on m_answerWidth from RecalculateDimensions, which is 0 before that call.
        ''' </summary>
        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)

            MyBase.SetLocationLeft(left, columnWidth)

            Dim textLeft As Integer = left + MyBase.ExerciseNumberingAreaWidth

            Me.m_labels("answer").Left = textLeft
            Me.m_labels("beginning").Left = Me.m_labels("answer").Left + Me.m_answerWidth + Me.m_answerSpacing
            ' Uses the beginning label's current width, so RecalculateDimensions must run before
            ' this for the halves to line up.
            Me.m_labels("match").Left = Me.m_labels("beginning").Left + Me.m_labels("beginning").Width + Me.m_columnSpacing
            Me.m_labels("ending").Left = Me.m_labels("match").Left + Me.m_answerWidth + Me.m_answerSpacing

            ' The answer line spans exactly the width of the answer box.
            Me.m_line.X1 = Me.m_labels("answer").Left
            Me.m_line.X2 = Me.m_labels("answer").Left + Me.m_answerWidth

        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)

            MyBase.SetLocationTop(top)

            Me.m_labels("answer").Top = top
            Me.m_labels("beginning").Top = top
            Me.m_labels("ending").Top = top
            Me.m_labels("match").Top = top

            ' Places the line one pixel above the bottom of the answer label, so it sits under the
            ' key letter.
            Me.m_line.Y1 = top + Me.m_labels("answer").Height - 1
            Me.m_line.Y2 = top + Me.m_labels("answer").Height - 1

        End Sub

        Public Overrides Function AcquireAnswerLabelWidth() As Integer
            Return Me.m_labels("answer").Width
        End Function

        Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As Color)
            Me.m_labels("answer").Color = keyColor
        End Sub

        ''' <summary>
        ''' Every label except the key letter takes the new colour; the key letter changes only
        ''' through ApplyKeyColorChange.
        ''' </summary>
        Public Overrides Sub ApplyFontColorChange(ByVal newColor As System.Drawing.Color)

            For Each label As XLabel In Me.m_labels
                If label.Key <> "answer" Then
                    label.Color = newColor
                End If
            Next

        End Sub

        ''' <summary>
        ''' Shifts the labels and both ends of the line by the same amount, so their relative layout
        ''' is kept.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)

            MyBase.AdjustLocationLeft(leftAdjustment)

            For Each label As XLabel In Me.m_labels
                label.Left += leftAdjustment
            Next

            Me.m_line.X1 += leftAdjustment
            Me.m_line.X2 += leftAdjustment

        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)

            MyBase.AdjustLocationTop(topAdjustment)

            For Each label As XLabel In Me.m_labels
                label.Top += topAdjustment
            Next

            Me.m_line.Y1 += topAdjustment
            Me.m_line.Y2 += topAdjustment

        End Sub

        ''' <summary>
        ''' Each copy gets its own value set, labels, line and number label instead of the
        ''' references shared by MemberwiseClone.
        ''' </summary>
        Public Overrides Function Clone() As Object

            Dim item As SentenceMatchupsExercise = CType(Me.MemberwiseClone, SentenceMatchupsExercise)

            item.m_valueSet = CType(Me.m_valueSet.Clone, SentenceMatchupsValueSet)
            item.m_labels = CType(Me.m_labels.Clone, XLabelCollection)
            item.m_line = CType(Me.m_line.Clone, XLine)
            item.ExerciseNumber = CType(Me.ExerciseNumber.Clone, XLabel)

            Return item
        End Function

        ''' <summary>
        ''' The row letter and both sentence halves are always drawn. The answer line is drawn
        ''' whether or not drawKey is set, while the key letter is drawn only when drawKey is true.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)

            Me.ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            Me.m_labels("beginning").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Me.m_labels("match").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Me.m_labels("ending").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            If drawKey Then Me.m_labels("answer").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)

            Me.m_line.Draw(graphics, offsetLeft, offsetTop, zoom)

        End Sub


    End Class


    ''' <summary>
    ''' One row's data: the two sentence halves, Answer (the zero-based row of the correct ending)
    ''' and Match (this row's own zero-based index).
    ''' </summary>
    Public Class SentenceMatchupsValueSet
        Implements ICloneable
        Implements IWriteRead

        Public Sub New()
            Me.SentenceBeginning = String.Empty
            Me.SentenceEnding = String.Empty
        End Sub

        <System.ComponentModel.Browsable(True)> _
        Public Property SentenceBeginning As String

        <System.ComponentModel.Browsable(True)> _
        Public Property SentenceEnding As String

        <System.ComponentModel.Browsable(True)> _
        Public Property Answer As Integer

        <System.ComponentModel.Browsable(True)> _
        Public Property Match As Integer

        ''' <summary>
        ''' A null writer is returned unchanged; otherwise the browsable properties are written
        ''' under "ValueSet".
        ''' </summary>
        Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml

            If myWriter IsNot Nothing Then
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            End If

            Return myWriter

        End Function


        Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml

            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me)
            End If

        End Sub


        ''' <summary>
        ''' MemberwiseClone is enough here because every property is a string or an integer.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim valueSet As SentenceMatchupsValueSet = CType(Me.MemberwiseClone, SentenceMatchupsValueSet)
            Return valueSet
        End Function

    End Class

End Namespace
