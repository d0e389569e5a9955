' Builds a sentence-finishers activity. It picks sentences from the pool and cuts each one near
' its middle into a starter (first part followed by dots) or an ender (dots followed by the last
' part), keeping the original and the cut text as value sets. Generation runs GenerateNewData,
' then CreateExercises wraps each value set in an exercise, then CreateStructure and
' RefreshStructure build and format each exercise's labels. After a file is opened the value sets
' come from XML, so only the last three steps run. Layout later sizes the exercises to the column,
' and Clone and the XML methods carry the value sets with the activity.
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Items
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.Enumerations
Namespace Sentences
#Region " SentenceFinishers "

    Public Class SentenceFinishers
        Inherits SentenceActivity
        ''' <summary>
        ''' Kept across generations; for each sentence it chooses which of the selected finisher
        ''' types to apply.
        ''' </summary>
        Private m_MyRandom As New Random
        ''' <summary>
        ''' One value set per generated question. CreateExercises builds Items from it in the same
        ''' order, and WriteElement saves it, so exercises can be rebuilt after opening without
        ''' regenerating.
        ''' </summary>
        Private _valueSets As TCollection(Of SentenceFinishersValueSet) = New TCollection(Of SentenceFinishersValueSet)
        ''' <summary>
        ''' Flags value that can hold Starters, Enders, both or neither;
        ''' AcquireSelectedFinishersArray reads the bits.
        ''' </summary>
        Private _finishers As FinisherEnumerations = FinisherEnumerations.Starters

        Public ReadOnly Property ValueSets() As TCollection(Of SentenceFinishersValueSet)
            Get
                Return _valueSets
            End Get
        End Property


        <System.ComponentModel.Browsable(True)> _
           <PropertyValueDisplayedAs(New String() {"Starters", "Enders"})> _
           Public Property Finishers() As FinisherEnumerations
            Get
                Return _finishers
            End Get
            Set(ByVal Value As FinisherEnumerations)
                _finishers = Value
            End Set
        End Property


        ''' <summary>
        ''' Extra space between answer lines in 100ths of an inch. The grid keeps it within 0 to 100.
        ''' </summary>
        <System.ComponentModel.Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 100)> _
        Public Property AnswerLineSpacing() As Integer = 10

        ''' <summary>
        ''' Answer lines added under each sentence beyond those its length calls for. The grid keeps
        ''' it within 0 to 6.
        ''' </summary>
        <System.ComponentModel.Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 0, 6)> _
        Public Property AdditionalAnswerLines() As Integer


        ''' <summary>
        ''' Places this activity's three settings between the shared initial and final grid
        ''' properties. Finishers and Additional Answer Lines are tagged for activity generation
        ''' because they change the value sets or line count. Answer Line Spacing only feeds
        ''' RefreshStructure, so it is tagged for a document refresh.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")
            Dim propEnum As PropertyEnumerator = GetInitialProperties(propGrid)
            Dim lastPropEnum As PropertyEnumerator = Nothing

            lastPropEnum = propGrid.AppendProperty(propEnum, 2, "Sentence Finishers", Me, "Finishers", "")
            With lastPropEnum.Property
                .Feel = propGrid.GetRegisteredFeel("checkbox")
                .Value.Look = New PropertyCheckboxLook
                ' Gives one row of height per displayed value, so the two values named in the
                ' attribute, Starters and Enders, each get their own checkbox line.
                .HeightMultiplier = .Value.GetDisplayedValues.Length
                .Tag = PropertyTagEnumeration.ActivityGenerate
                .Comment = "Set whether a sentence starter or sentence ender is provided. NOTE: If no finisher is selected, the activity will default to sentence starter."
            End With

            lastPropEnum = propGrid.AppendProperty(propEnum, 5, "Answer Line Spacing", Me, "AnswerLineSpacing", "")
            With lastPropEnum.Property
                .Feel = propGrid.GetRegisteredFeel("editupdown")
                .Tag = PropertyTagEnumeration.DocumentRefresh
                .Comment = "Set additional spacing between answer lines in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). Valid range: 0 to 100."
            End With

            lastPropEnum = propGrid.AppendProperty(propEnum, 4, "Additional Answer Lines", Me, "AdditionalAnswerLines", "")
            With lastPropEnum.Property
                .Feel = propGrid.GetRegisteredFeel("editupdown")
                .Tag = PropertyTagEnumeration.ActivityGenerate
                .Comment = "Set the number of answer lines per question in addition to lines automatically generated based on text length. Range 0 to 6."
            End With

            GetFinalProperties(propGrid)
        End Sub


        ''' <summary>
        ''' ElementName is the element WriteElement opens when saving. Answer lines are switched on
        ''' because each exercise draws lines for rewriting the full sentence.
        ''' </summary>
        Public Sub New()
            ElementName = "Sentences.SentenceFinishers"
            Name = "Sentence Finishers"
            Instructions.MyText = "Only partial sentences are shown below. Create a beginning or an ending for each sentence, and re-write the complete sentence on the lines provided below each sentence."
            Appearance.HasAnswerLines = True
        End Sub


        ''' <summary>
        ''' Order matters: the value sets must exist before exercises wrap them, and the exercises
        ''' must exist before their structure is built. The base call runs last, on the finished
        ''' items.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            GenerateNewData()
            CreateExercises()
            CreateStructure()
            MyBase.ExerciseSetGenerate()
        End Sub


        ''' <summary>
        ''' ReadElement has already loaded the value sets, so no new data is generated; the
        ''' exercises are rebuilt from them and formatted with the loaded appearance.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            CreateExercises()
            CreateStructure()
            RefreshStructure()
            MyBase.SetupAfterOpen()
        End Sub


        ''' <summary>
        ''' Runs the base refresh first, then re-applies formatting and sizes to the existing
        ''' exercises without rebuilding them.
        ''' </summary>
        Public Overrides Sub Refresh()
            MyBase.Refresh()
            RefreshStructure()
        End Sub


        Public Overrides Sub ExerciseSetUpdate()
            MyBase.ExerciseSetUpdate()
        End Sub


        ''' <summary>
        ''' Copies NumberOfQuestions sentences from the pool, chosen either randomly or in order,
        ''' and turns each into a value set. If the index array does not have exactly
        ''' NumberOfQuestions entries, nothing is copied and GetSafetySentence supplies the single
        ''' question. Duplicates are counted but still added.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            Dim mySentenceCopy As New TCollection(Of Sentence)
            Try
                Dim myIndex As Integer
                Dim myRandomIndexArray As ArrayList = Nothing
                If Randomized Then
                    myRandomIndexArray = Utilities.GetRandomIndexArray(SentencePool.Count, NumberOfQuestions)
                    ' A count other than NumberOfQuestions skips copying altogether instead of
                    ' taking a partial set.
                    If myRandomIndexArray.Count = NumberOfQuestions Then
                        Dim i As Integer
                        For i = 0 To NumberOfQuestions - 1
                            myIndex = CType(myRandomIndexArray(i), Integer)
                            ' Uses clones of the pool sentences rather than the pooled objects
                            ' themselves.
                            mySentenceCopy.Add(CType(SentencePool(myIndex).Clone, Sentence))
                        Next
                    End If
                Else
                    myRandomIndexArray = Utilities.GetNonRandomIndexArray(SentencePool.Count, NumberOfQuestions)
                    If myRandomIndexArray.Count = NumberOfQuestions Then
                        Dim i As Integer
                        For i = 0 To NumberOfQuestions - 1
                            myIndex = CType(myRandomIndexArray(i), Integer)
                            mySentenceCopy.Add(CType(SentencePool(myIndex).Clone, Sentence))
                        Next
                    End If
                End If

                If mySentenceCopy.Count = 0 Then
                    mySentenceCopy.Add(SentenceUtilities.GetSafetySentence)
                End If

                ' Resets the count before the loop because IsDuplicate compares each new set only
                ' against those already added in this run.
                DuplicateCount = 0
                ValueSets.Clear()

                Dim myUnfinishedSentence As String = String.Empty
                Dim myOriginalSentence As String = String.Empty
                ' This list always has at least one entry, because it falls back to starters, so
                ' the random pick below always has a choice.
                Dim myFinisherList As ArrayList = AcquireSelectedFinishersArray()
                Dim myFinisherType As String = String.Empty
                Dim myFinisherListIndex As Integer


                For Each mySentence As Sentence In mySentenceCopy
                    Dim mySentenceFinishersValueSet As New SentenceFinishersValueSet

                    myOriginalSentence = mySentence.OriginalText.Trim
                    ' The upper bound is exclusive. With one finisher type the index is always 0;
                    ' with both, each sentence gets a starter or an ender with even odds.
                    myFinisherListIndex = m_MyRandom.Next(0, myFinisherList.Count)
                    myFinisherType = myFinisherList.Item(myFinisherListIndex).ToString

                    Select Case myFinisherType
                        Case "starters"
                            myUnfinishedSentence = GetSentenceStarter(myOriginalSentence)
                        Case "enders"
                            myUnfinishedSentence = GetSentenceEnder(myOriginalSentence)
                    End Select

                    mySentenceFinishersValueSet.OriginalSentence = myOriginalSentence
                    mySentenceFinishersValueSet.UnfinishedSentence = myUnfinishedSentence

                    ' Checked before Add, so the new set is compared only with earlier ones. Of
                    ' two equal sets, the first is not counted and the second is.
                    If IsDuplicate(mySentenceFinishersValueSet) Then
                        DuplicateCount += 1
                    End If

                    ValueSets.Add(mySentenceFinishersValueSet)
                Next

                ' Only sets the flag; this method never clears it.
                If DuplicateCount > 0 Then IsDuplicates = True

            Finally
            End Try
        End Sub


        ''' <summary>
        ''' Two sets match when their cut text is equal under ordinary String comparison, so a
        ''' difference in case or spacing makes them different.
        ''' </summary>
        Private Function IsDuplicate(ByVal valueSet As SentenceFinishersValueSet) As Boolean
            Dim i As Integer

            For i = 0 To ValueSets.Count - 1
                If ValueSets.Item(i).UnfinishedSentence = valueSet.UnfinishedSentence Then
                    Return True
                End If
            Next

            Return False
        End Function


        ''' <summary>
        ''' Cuts at the last space at or before the middle character and keeps the left part. For
        ''' example, "The cat sat on the mat." has length 23 and middle index 11, which is a space,
        ''' so the result is "The cat sat......". If scanning back finds no space, the first space
        ''' in the sentence is used instead.
        ''' </summary>
        Private Shared Function GetSentenceStarter(ByVal sentence As String) As String
            Dim myMiddle As Integer
            Dim myIndex As Integer

            ' A sentence with no space, meaning one word or empty text, is returned whole without
            ' dots.
            If WordsInSentence(sentence) < 2 Then Return sentence

            myMiddle = sentence.Length \ 2
            Dim myChar As String = String.Empty
            Dim mySentence As String
            Dim j As Integer

            For j = myMiddle To 0 Step -1
                myChar = sentence.Substring(j, 1)
                If myChar = " " Then
                    myIndex = j
                    Exit For
                End If
            Next

            ' myIndex is still 0 when the backward scan found nothing, so this falls back to the
            ' first space counted from the start.
            If myIndex = 0 Then
                For j = 0 To sentence.Length - 1
                    myChar = sentence.Substring(j, 1)
                    If myChar = " " Then
                        myIndex = j
                        Exit For
                    End If
                Next
            End If

            mySentence = sentence.Substring(0, myIndex)
            Return mySentence & "......"
        End Function


        ''' <summary>
        ''' Uses the same split point as GetSentenceStarter but keeps the part after the space. For
        ''' "The cat sat on the mat." the cut at index 11 gives "......on the mat.".
        ''' </summary>
        Private Shared Function GetSentenceEnder(ByVal sentence As String) As String
            Dim myMiddle As Integer
            Dim myIndex As Integer

            If WordsInSentence(sentence) < 2 Then Return sentence

            myMiddle = sentence.Length \ 2
            Dim myChar As String = String.Empty
            Dim mySentence As String
            Dim j As Integer

            For j = myMiddle To 0 Step -1
                myChar = sentence.Substring(j, 1)
                If myChar = " " Then
                    myIndex = j
                    Exit For
                End If
            Next

            If myIndex = 0 Then
                For j = 0 To sentence.Length - 1
                    myChar = sentence.Substring(j, 1)
                    If myChar = " " Then
                        myIndex = j
                        Exit For
                    End If
                Next
            End If

            ' Skips the space itself, so the ender begins with a word.
            mySentence = sentence.Substring(myIndex + 1)
            Return "......" & mySentence
        End Function


        ''' <summary>
        ''' Counts the pieces produced by splitting on single spaces, so two spaces in a row add an
        ''' empty piece. Only the fewer-than-2 test uses this count.
        ''' </summary>
        Private Shared Function WordsInSentence(ByVal sentence As String) As Integer
            Dim words() As String = Split(sentence, " ")
            Return words.Length
        End Function


        ''' <summary>
        ''' Turns the Finishers flags into "starters"/"enders" strings that the Select Case in
        ''' GenerateNewData matches. With neither flag set it returns starters alone, as the grid
        ''' comment says.
        ''' </summary>
        Private Function AcquireSelectedFinishersArray() As ArrayList
            Dim myFinisherList As New ArrayList

            If (Me.Finishers And FinisherEnumerations.Starters) = FinisherEnumerations.Starters Then
                myFinisherList.Add("starters")
            End If

            If (Me.Finishers And FinisherEnumerations.Enders) = FinisherEnumerations.Enders Then
                myFinisherList.Add("enders")
            End If

            If myFinisherList.Count = 0 Then
                myFinisherList.Add("starters")
            End If

            Return myFinisherList
        End Function


        ''' <summary>
        ''' Replaces all Items with one exercise per value set; ExerciseIndex j matches the value
        ''' set's position.
        ''' </summary>
        Public Sub CreateExercises()
            Dim myExercise As SentenceFinishersExercise = Nothing

            Items.Clear()
            Try
                Dim j As Integer
                For j = 0 To ValueSets.Count - 1
                    myExercise = New SentenceFinishersExercise(ValueSets.Item(j))
                    myExercise.ExerciseIndex = j
                    Items.Add(myExercise)
                Next
            Finally
            End Try
        End Sub


        Public Sub CreateStructure()
            Dim myActivityItem As ActivityItem
            For Each myActivityItem In Items
                myActivityItem.CreateStructure()
            Next
        End Sub


        ''' <summary>
        ''' Formats and numbers every exercise first, then measures them in a second pass, so
        ''' CalculateDimensions sees the final font and text.
        ''' </summary>
        Public Sub RefreshStructure()
            Dim mySentenceFinishersExercise As SentenceFinishersExercise
            For Each mySentenceFinishersExercise In Items
                mySentenceFinishersExercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, _
                          Appearance.MyAnswerLineColor, Appearance.MyAnswerLineWidth, Appearance.MyAnswerLineVisibility, _
                          AnswerLineSpacing, Me.AdditionalAnswerLines, Appearance.MyAnswerLineDashStyle)
                mySentenceFinishersExercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
            Next

            Dim myActivityItem As SentenceFinishersExercise
            For Each myActivityItem In Items
                myActivityItem.CalculateDimensions()
            Next
        End Sub


        ''' <summary>
        ''' Finds the widest answer label across the items and gives every item the column width
        ''' minus that and a 4-unit margin. These exercises report an answer label width of 0, so a
        ''' 500-wide column gives 496. RecalculateDimensions is where the key text gets wrapped and
        ''' the answer lines are built.
        ''' </summary>
        Public Overrides Sub AdjustQuestionsToFitColumnWidth(ByVal columnWidth As Integer)
            Dim myMaximumAnswerLineWidth As Integer
            Dim myTestWidth As Integer

            Dim myActivityItem As SentenceFinishersExercise
            For Each myActivityItem In Items
                myTestWidth = myActivityItem.AcquireAnswerLabelWidth
                If myTestWidth > myMaximumAnswerLineWidth Then
                    myMaximumAnswerLineWidth = myTestWidth
                End If
            Next

            Dim myNewWidth As Integer = columnWidth - myMaximumAnswerLineWidth - 4

            Dim myQuestion As SentenceFinishersExercise
            For Each myQuestion In Items
                myQuestion.RecalculateDimensions(myNewWidth)
            Next

            ' Sets every item's answer line width to the same maximum.
            SetAnswerLines()
        End Sub


        Public Sub SetAnswerLines()
            Dim myMaximumAnswerLineWidth As Integer
            Dim myTestWidth As Integer

            Dim myActivityItem As SentenceFinishersExercise
            For Each myActivityItem In Items
                myTestWidth = myActivityItem.AcquireAnswerLabelWidth
                If myTestWidth > myMaximumAnswerLineWidth Then
                    myMaximumAnswerLineWidth = myTestWidth
                End If
            Next

            Dim myQuestion As SentenceFinishersExercise
            For Each myQuestion In Items
                myQuestion.AnswerLineWidth = myMaximumAnswerLineWidth
            Next
        End Sub


        ''' <summary>
        ''' Writes the general properties, then the value sets, then the base activity data, all
        ''' inside this activity's element. ReadElement reads back in that same layout.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = Me.ValueSets.WriteXml(writer, "ValueSets")
            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()

            Return writer
        End Function


        ''' <summary>
        ''' Options carry only the settings, not the generated value sets.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = MyBase.WriteOptions(writer)
            Return writer
        End Function


        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            ' The item element name tells the collection which type to create for each saved value
            ' set.
            Me.ValueSets.ReadXml(myIterator, "ValueSets", "Sentences.SentenceFinishersValueSet")
            MyBase.ReadElement(myIterator)
        End Sub


        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing Then Return
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            MyBase.ReadOptions(myIterator)
        End Sub


        ''' <summary>
        ''' MemberwiseClone shares reference fields, so the value set collection is replaced with
        ''' the result of its own Clone before the copy goes through CloneBase. The Random instance
        ''' stays shared between the original and the copy.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim myClone As SentenceFinishers = CType(MyBase.MemberwiseClone, SentenceFinishers)
            myClone._valueSets = CType(Me.ValueSets.Clone, TCollection(Of SentenceFinishersValueSet))
            myClone = CType(CloneBase(myClone), SentenceFinishers)
            Return myClone
        End Function

    End Class

#End Region

End Namespace
