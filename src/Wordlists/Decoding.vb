' Builds a letter-substitution puzzle from a word list. GenerateNewData picks the words and builds
' a cipher table in m_myDecoder according to MyDecoderProperties.DecoderType. It encodes each word
' and stores word, code and clue in ValueSets, and it stores the table as the comma-joined
' DecoderKey and DecoderScript strings. CreateHints derives a hint set from the table size,
' CreateExercises turns each value set into a DecodingExercise, and AddToDisplayColumn lays out
' the instructions, the decoder table and the exercises in rows. WriteElement does not write
' m_myDecoder or m_myHints themselves, so after a load SetupAfterOpen rebuilds them from the
' DecoderKey, DecoderScript and Hints strings before the exercises are recreated.
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.MySystem

Namespace Wordlists
    Public Class Decoding
        Inherits WordlistActivity


#Region "   Members"
        ''' <summary>
        ''' Live cipher table of key/script pairs. GenerateNewData clears and refills it, and
        ''' LoadDecoderData refills it from the saved strings. Its Count sizes the hint set in
        ''' CreateHints.
        ''' </summary>
        Private m_myDecoder As TCollection(Of DecoderItem) = New TCollection(Of DecoderItem)
        ''' <summary>
        ''' Hint set for the decoder table. CreateHints fills it for new data and LoadHints fills it
        ''' after a load. BuildDecoder passes a clone of it to the table rather than this instance.
        ''' </summary>
        Private m_myHints As Hints = New Hints

#End Region
#Region " Properties"
        ''' <summary>
        ''' Kept as a field because Clone assigns it directly, while the public property is
        ''' read-only.
        ''' </summary>
        Private _valueSets As TCollection(Of DecodingValueSet) = New TCollection(Of DecodingValueSet)
        Public ReadOnly Property ValueSets() As TCollection(Of DecodingValueSet)
            Get
                Return _valueSets
            End Get
        End Property

        ''' <summary>
        ''' Decoder settings. Its DecoderType string selects the encoding in GenerateNewData, and it
        ''' also supplies the hint setting, font, colors, cases, visibility and bottom padding.
        ''' </summary>
        Public Property MyDecoderProperties() As DecoderProperties = New DecoderProperties


        ''' <summary>
        ''' Drawable table. BuildDecoder rebuilds it from m_myDecoder on every layout pass.
        ''' </summary>
        Public Property Decoder() As DecodingTable = New DecodingTable


        ''' <summary>
        ''' Comma-separated key characters, in the same order as the script characters in
        ''' DecoderScript, so entry i of one list pairs with entry i of the other. GenerateNewData
        ''' overwrites both lists, and LoadDecoderData splits them back into pairs.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> Public Property DecoderKey() As String = "a,b,c,d,e,f,g,h,i,j,k,l,m,n,o,p,q,r,s,t,u,v,w,x,y,z"
        <System.ComponentModel.Browsable(True)> Public Property DecoderScript() As String = "e,m,z,j,o,i,k,x,w,g,u,a,p,f,v,l,t,n,c,d,y,h,r,s,q,b"
        ''' <summary>
        ''' Serialized form of m_myHints. CreateHints writes it and LoadHints parses it.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> Public Property Hints() As String = String.Empty

        ''' <summary>
        ''' Options read by BadWordCheck; when they are not Active, the check returns zero.
        ''' </summary>
        Public Property BadWordOptions() As BadWordCheckProperties = New BadWordCheckProperties

        ''' <summary>
        ''' Case for the activity text. RefreshStructure passes it to every exercise along with
        ''' KeyCase.
        ''' </summary>
        Private _textCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.OriginalCase
        <System.ComponentModel.Browsable(True)> _
        <VisualHint.SmartPropertyGrid.PropertyValueDisplayedAsAttribute(New String() {"Lowercase", "Uppercase", "Original Case"})> Public Property TextCase() As TextCaseExtendedEnumeration

            Get
                Return _textCase
            End Get
            Set(ByVal value As TextCaseExtendedEnumeration)
                _textCase = value
            End Set
        End Property

        ''' <summary>
        ''' Case for the answer key. It is passed to each exercise separately from TextCase, so the
        ''' code and the solution can differ in case.
        ''' </summary>
        Private _keyCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.OriginalCase
        <System.ComponentModel.Browsable(True)> _
        <VisualHint.SmartPropertyGrid.PropertyValueDisplayedAsAttribute(New String() {"Lowercase", "Uppercase", "Original Case"})> Public Property KeyCase() As TextCaseExtendedEnumeration

            Get
                Return _keyCase
            End Get
            Set(ByVal value As TextCaseExtendedEnumeration)
                _keyCase = value
            End Set
        End Property

#End Region

#Region " GetProperties"

        ''' <summary>
        ''' Every AppendProperty call uses the row returned by GetInitialProperties as its anchor.
        ''' This activity's own rows come first, then the decoder group, then the bad-word group,
        ''' and GetFinalProperties comes last.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As VisualHint.SmartPropertyGrid.PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim prevItem As VisualHint.SmartPropertyGrid.PropertyEnumerator = GetInitialProperties(propGrid)
            Dim item As VisualHint.SmartPropertyGrid.PropertyEnumerator = Nothing

            ' Number of Words and Randomized are tagged ActivityGenerate, while the
            ' duplicate-warning and case rows are tagged DocumentRefresh.
            item = propGrid.AppendProperty(prevItem, 4, "Number of Words", Me, "NumberOfQuestions", "")
            item.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            item.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            item.Property.Comment = "Set the number of questions in the activity. Range 1 to 100."

            item = propGrid.AppendProperty(prevItem, 2, "Show Duplicate Warnings", Me, "ShowDuplicateWarning", "")
            item.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            item.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
            item.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            item.Property.Comment = "Determine whether a duplicate warning will be shown when there are duplicate items."

            item = propGrid.AppendProperty(prevItem, 2, "Randomized", Me, "Randomized", "")
            item.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
            item.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyCheckboxLook
            item.Property.Tag = PropertyTagEnumeration.ActivityGenerate
            item.Property.Comment = "Determine whether the words in the activity are randomized or in the original order."

            item = propGrid.AppendProperty(prevItem, 3, "Text Case", Me, "TextCase", "")
            item.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            item.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook
            ' Sets the height multiplier to the number of displayed values, which is three from
            ' the attribute on TextCase, so each radio option gets its own line.
            item.Property.HeightMultiplier = item.Property.Value.GetDisplayedValues().Length
            item.Property.Comment = "Specify the case the activity text is displayed in."
            item.Property.Tag = PropertyTagEnumeration.DocumentRefresh

            item = propGrid.AppendProperty(prevItem, 3, "Key Case", Me, "KeyCase", "")
            item.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            item.Property.Value.Look = New VisualHint.SmartPropertyGrid.PropertyRadioButtonLook
            item.Property.HeightMultiplier = item.Property.Value.GetDisplayedValues().Length
            item.Property.Comment = "Specify the case the answer key (solution) is displayed in."
            item.Property.Tag = PropertyTagEnumeration.DocumentRefresh

            ' The decoder group is appended after the same anchor row as this activity's own rows.
            MyDecoderProperties.GetProperties(propGrid, prevItem)

            BadWordOptions.GetProperties(propGrid)
            GetFinalProperties(propGrid)

        End Sub
#End Region

#Region "Create New"
        ''' <summary>
        ''' New instances default to two columns and ten questions, with both the word bank and the
        ''' clues bank enabled.
        ''' </summary>
        Public Sub New()
            ElementName = "Wordlists.Decoding"
            Name = "Decoding"
            Instructions.MyText = "The words below have been written in code. Use the hints in the decoder at the top of the page to help break the code (the letters on top are the correct answers, the letters on the bottom are the code). Write the correct word on the line provided beside each code word."
            HasWordBank = True
            HasCluesBank = True
            Appearance.HasVerticalSpacing = True
            Appearance.HasColumns = True
            Appearance.HasAnswerLines = True
            Appearance.Columns = 2
            NumberOfQuestions = 10

        End Sub

#End Region
#Region "Methods"

        ''' <summary>
        ''' Order matters here. CreateHints reads m_myDecoder.Count, so it must follow
        ''' GenerateNewData, and CreateExercises reads the ValueSets that GenerateNewData fills.
        ''' </summary>
        Public Overrides Sub ExerciseSetGenerate()
            GenerateNewData()
            CreateHints()
            CreateExercises()
            CreateStructure()
            MyBase.ExerciseSetGenerate()
        End Sub

        ''' <summary>
        ''' After a load, ValueSets come from the XML but the cipher table and hints do not. They
        ''' are therefore rebuilt from the saved strings first, and RefreshStructure then applies
        ''' fonts and sizes before the base setup runs.
        ''' </summary>
        Public Overrides Sub SetupAfterOpen()
            LoadDecoderData()
            LoadHints()
            CreateExercises()
            CreateStructure()
            RefreshStructure()

            MyBase.SetupAfterOpen()
        End Sub

        Public Overrides Sub Refresh()
            MyBase.Refresh()
            RefreshStructure()
        End Sub

        ''' <summary>
        ''' Draws a new hint set for the current cipher table without choosing new words or a new
        ''' cipher.
        ''' </summary>
        Public Overrides Sub ExerciseSetUpdate()
            CreateHints()
            MyBase.ExerciseSetUpdate()
        End Sub

        ''' <summary>
        ''' Picks the words, builds one cipher table for all of them, encodes each word into
        ''' ModifiedWord, then rebuilds ValueSets and both banks and runs the duplicate and bad-word
        ''' checks.
        ''' </summary>
        Public Overrides Sub GenerateNewData()
            Dim activeWords As TCollection(Of WordItem) = Nothing
            Try
                activeWords = GetActiveWords(NumberOfQuestions, Randomized)
                activeWords = WordlistActivity.PerformConcatenation(activeWords)


                Dim allChars As String = String.Empty
                ' A language script is used only when it has more than ten characters. For
                ' example, an eight-character script is ignored and the a–z alphabet is used
                ' instead.
                If My.Forms.FormWorkspace.AppSettings.LangScript.Length > 10 Then
                    allChars = My.Forms.FormWorkspace.AppSettings.LangScript
                Else
                    allChars = "abcdefghijklmnopqrstuvwxyz"
                End If

                Dim allKeys As String = String.Empty

                Dim myDecoderItem As DecoderItem


                ' Index list of the alphabet's length. Entry i chooses the character paired with
                ' position i in the shuffled tables.
                Dim shuffledIntegers As TCollection(Of Integer) = Utilities.GetRandomizedIntegers(allChars.Length)
                ' This is the Alphabetic table: the key at position i is allChars(i) and the
                ' script is the character at the shuffled index. The other cases clear and rebuild
                ' the table.
                m_myDecoder.Clear()
                For i As Integer = 0 To allChars.Length - 1
                    myDecoderItem = New DecoderItem
                    myDecoderItem.DKey = allChars.Substring(i, 1)
                    myDecoderItem.DScript = allChars.Substring(shuffledIntegers(i), 1)
                    m_myDecoder.Add(myDecoderItem)
                Next


                Dim regularWord As String = String.Empty
                Dim modifiedWord As String = String.Empty
                Dim orderedBool As Boolean
                ' Each case encodes a letter by finding the first entry whose DScript matches it,
                ' compared in current-culture lower case, and appending that entry's DKey. A
                ' character with no match, such as an apostrophe with the default alphabet, adds
                ' nothing.
                Select Case MyDecoderProperties.DecoderType
                    Case "Alphabetic"
                        For Each myItem As WordItem In activeWords
                            regularWord = myItem.Word
                            modifiedWord = String.Empty
                            For i As Integer = 0 To regularWord.Length - 1
                                ' For example, if the entry at position 0 has script 'q', every q
                                ' or Q in the word is written as allChars(0).
                                For Each dItem As DecoderItem In m_myDecoder
                                    If regularWord.Substring(i, 1).ToLower(System.Globalization.CultureInfo.CurrentCulture) = dItem.DScript.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                                        modifiedWord &= dItem.DKey
                                        Exit For
                                    End If
                                Next
                            Next
                            myItem.ModifiedWord = modifiedWord
                        Next

                    ' Keys are 1-based positions. Numeric Ordered keeps the scripts in alphabet
                    ' order, so with a–z the word "cab" becomes "3-1-2". The Numeric case pairs
                    ' the same numbers with the shuffled characters.
                    Case "Numeric", "Numeric Ordered"
                        If MyDecoderProperties.DecoderType = "Numeric Ordered" Then
                            orderedBool = True
                        End If
                        m_myDecoder.Clear()
                        For i As Integer = 0 To allChars.Length - 1
                            myDecoderItem = New DecoderItem
                            If orderedBool Then
                                myDecoderItem.DScript = allChars.Substring(i, 1)
                            Else
                                myDecoderItem.DScript = allChars.Substring(shuffledIntegers(i), 1)
                            End If
                            myDecoderItem.DKey = (i + 1).ToString
                            m_myDecoder.Add(myDecoderItem)
                        Next

                        For Each myItem As WordItem In activeWords
                            regularWord = myItem.Word
                            modifiedWord = String.Empty
                            For i As Integer = 0 To regularWord.Length - 1
                                ' Only the first number is written without a leading hyphen, so a
                                ' one-letter word produces a single number.
                                If i = 0 Then
                                    For Each dItem As DecoderItem In m_myDecoder
                                        If regularWord.Substring(i, 1).ToLower(System.Globalization.CultureInfo.CurrentCulture) = dItem.DScript.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                                            modifiedWord &= dItem.DKey
                                            Exit For
                                        End If
                                    Next
                                Else
                                    For Each dItem As DecoderItem In m_myDecoder
                                        If regularWord.Substring(i, 1).ToLower(System.Globalization.CultureInfo.CurrentCulture) = dItem.DScript.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                                            modifiedWord &= "-" & dItem.DKey
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                            myItem.ModifiedWord = modifiedWord
                        Next

                    ' Scripts stay in alphabet order, and each key is the shuffled index as
                    ' returned, without the +1 used by the other numeric cases.
                    Case "Numeric Random"
                        m_myDecoder.Clear()
                        For i As Integer = 0 To allChars.Length - 1
                            myDecoderItem = New DecoderItem
                            myDecoderItem.DScript = allChars.Substring(i, 1)
                            myDecoderItem.DKey = (shuffledIntegers(i)).ToString
                            m_myDecoder.Add(myDecoderItem)
                        Next
                        For Each myItem As WordItem In activeWords
                            regularWord = myItem.Word
                            modifiedWord = String.Empty
                            For i As Integer = 0 To regularWord.Length - 1
                                If i = 0 Then
                                    For Each dItem As DecoderItem In m_myDecoder
                                        If regularWord.Substring(i, 1).ToLower(System.Globalization.CultureInfo.CurrentCulture) = dItem.DScript.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                                            modifiedWord &= dItem.DKey
                                            Exit For
                                        End If
                                    Next
                                Else
                                    For Each dItem As DecoderItem In m_myDecoder
                                        If regularWord.Substring(i, 1).ToLower(System.Globalization.CultureInfo.CurrentCulture) = dItem.DScript.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                                            modifiedWord &= "-" & dItem.DKey
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                            myItem.ModifiedWord = modifiedWord
                        Next

                    ' Entry i has key allChars(i) and script allChars(i-1), with entry 0 wrapping
                    ' to the last character. Each letter is therefore written as the character
                    ' after it: with a–z, "cab" becomes "dbc" and "z" becomes "a".
                    Case "Letter Before"
                        m_myDecoder.Clear()
                        For i As Integer = 0 To allChars.Length - 1
                            myDecoderItem = New DecoderItem
                            myDecoderItem.DKey = allChars.Substring(i, 1)
                            If i = 0 Then
                                myDecoderItem.DScript = allChars.Substring(allChars.Length - 1, 1)
                            Else
                                myDecoderItem.DScript = allChars.Substring(i - 1, 1)
                            End If
                            m_myDecoder.Add(myDecoderItem)
                        Next
                        For Each myItem As WordItem In activeWords
                            regularWord = myItem.Word
                            modifiedWord = String.Empty
                            For i As Integer = 0 To regularWord.Length - 1
                                For Each dItem As DecoderItem In m_myDecoder
                                    If regularWord.Substring(i, 1).ToLower(System.Globalization.CultureInfo.CurrentCulture) = dItem.DScript.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                                        modifiedWord &= dItem.DKey
                                        Exit For
                                    End If
                                Next
                            Next
                            myItem.ModifiedWord = modifiedWord
                        Next

                    ' Entry i has key allChars(i) and script allChars(i+1), with the last entry
                    ' wrapping to the first character. Each letter is therefore written as the
                    ' character before it: with a–z, "cab" becomes "bza".
                    Case "Letter After"
                        m_myDecoder.Clear()
                        For i As Integer = 0 To allChars.Length - 1
                            myDecoderItem = New DecoderItem
                            myDecoderItem.DKey = allChars.Substring(i, 1)
                            If i = allChars.Length - 1 Then
                                myDecoderItem.DScript = allChars.Substring(0, 1)
                            Else
                                myDecoderItem.DScript = allChars.Substring(i + 1, 1)
                            End If
                            m_myDecoder.Add(myDecoderItem)
                        Next
                        For Each myItem As WordItem In activeWords
                            regularWord = myItem.Word
                            modifiedWord = String.Empty
                            For i As Integer = 0 To regularWord.Length - 1
                                For Each dItem As DecoderItem In m_myDecoder
                                    If regularWord.Substring(i, 1).ToLower(System.Globalization.CultureInfo.CurrentCulture) = dItem.DScript.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                                        modifiedWord &= dItem.DKey
                                        Exit For
                                    End If
                                Next
                            Next
                            myItem.ModifiedWord = modifiedWord
                        Next

                End Select

                ' Flattens whichever table was built into two parallel comma lists, reusing
                ' allChars. With the Letter After table on a–z, DecoderKey becomes "a,b,...,z" and
                ' DecoderScript becomes "b,c,...,z,a".
                For i As Integer = 0 To m_myDecoder.Count - 1
                    If i = 0 Then
                        allKeys = m_myDecoder(i).DKey
                        allChars = m_myDecoder(i).DScript
                    Else
                        allKeys &= "," & m_myDecoder(i).DKey
                        allChars &= "," & m_myDecoder(i).DScript
                    End If
                Next
                DecoderKey = allKeys
                DecoderScript = allChars


                ' The three lists are rebuilt in step, so entry i of WordBankWords, CluesBankClues
                ' and ValueSets all come from the same word.
                DuplicateCount = 0
                ValueSets.Clear()
                WordBankWords.Clear()
                CluesBankClues.Clear()
                Dim decodingPair As DecodingValueSet
                For Each mItem As WordItem In activeWords
                    decodingPair = New DecodingValueSet
                    decodingPair.Word = mItem.OriginalWord
                    decodingPair.ModifiedWord = mItem.ModifiedWord
                    ' The clue comes from the clue set selected in CluesBank, and a blank or
                    ' whitespace-only clue is stored as a single space.
                    Select Case CluesBank.ClueSets
                        Case ClueSetEnumeration.Clues1
                            decodingPair.Clue = mItem.Clue1
                        Case ClueSetEnumeration.Clues2
                            decodingPair.Clue = mItem.Clue2
                        Case ClueSetEnumeration.Clues3
                            decodingPair.Clue = mItem.Clue3
                    End Select
                    If decodingPair.Clue.Trim = String.Empty Then
                        decodingPair.Clue = " "
                    End If
                    ' A duplicate is a code already present in ValueSets. It is still added to all
                    ' three lists; the only difference is that DuplicateCount goes up.
                    If IsDuplicate(decodingPair) = False Then
                        WordBankWords.Add(mItem.OriginalWord)
                        CluesBankClues.Add(decodingPair.Clue)
                        ValueSets.Add(decodingPair)
                    Else
                        WordBankWords.Add(mItem.OriginalWord)
                        CluesBankClues.Add(decodingPair.Clue)
                        ValueSets.Add(decodingPair)
                        DuplicateCount += 1
                    End If
                Next
                ' IsDuplicates is only ever set to True in this method and is not cleared when
                ' there are no duplicates.
                If DuplicateCount > 0 Then
                    IsDuplicates = True
                End If
                ' Runs last because BadWordCheck reads ValueSets, DecoderKey and DecoderScript,
                ' all of which were just updated.
                If BadWordCheck() > 0 Then
                    ShowBadWordWarning = True
                End If
            Finally

            End Try
        End Sub

        ''' <summary>
        ''' Scans the value sets added so far with an exact, case-sensitive comparison of the codes.
        ''' </summary>
        Private Function IsDuplicate(ByVal valueSet As DecodingValueSet) As Boolean
            For i As Integer = 0 To ValueSets.Count - 1
                If ValueSets(i).ModifiedWord = valueSet.ModifiedWord Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Rebuilds the table by position from the two saved lists. It relies on DecoderKey having
        ''' at least as many entries as DecoderScript, which holds when GenerateNewData wrote both
        ''' from the same table.
        ''' </summary>
        Private Sub LoadDecoderData()
            Dim myScript As String = DecoderScript
            Dim myKey As String = DecoderKey
            Dim allScripts() As String = Split(myScript, ",", , CompareMethod.Binary)
            Dim allKeys() As String = Split(myKey, ",", , CompareMethod.Binary)
            Dim myDecoderItem As DecoderItem
            For i As Integer = 0 To allScripts.Length - 1
                myDecoderItem = New DecoderItem
                myDecoderItem.DScript = allScripts(i)
                myDecoderItem.DKey = allKeys(i)
                m_myDecoder.Add(myDecoderItem)
            Next
        End Sub

        ''' <summary>
        ''' The hint set depends only on the table size and the DecodingHints setting. Its
        ''' serialized form goes into Hints so that LoadHints can restore the same hints after a
        ''' load.
        ''' </summary>
        Private Sub CreateHints()
            m_myHints.GetDecoderHints(m_myDecoder.Count, MyDecoderProperties.DecodingHints)
            Hints = m_myHints.AcquireItemsAsString()
        End Sub

        Private Sub LoadHints()
            m_myHints.LoadItemsFromString(Hints)
        End Sub

        ''' <summary>
        ''' Builds the drawable table at the given width from the current m_myDecoder and the
        ''' decoder settings, then applies the hints to it.
        ''' </summary>
        Private Sub BuildDecoder(ByVal columnWidth As Integer)
            Decoder.Build(m_myDecoder, MyDecoderProperties.DecoderFont, MyDecoderProperties.DecoderColor, appearance.MyKeyColor, _
                          columnWidth, MyDecoderProperties.SolutionCase, MyDecoderProperties.DecoderCase)
            Dim copyOfHints As Hints = m_myHints.Clone
            Decoder.ApplyHints(copyOfHints)

        End Sub

        ''' <summary>
        ''' Counts bad words in the encoded words and in the decoder lists. It returns zero without
        ''' touching BadWordCount when the check is inactive.
        ''' </summary>
        Private Function BadWordCheck() As Integer
            Dim count As Integer
            If Not BadWordOptions.Active Then
                Return 0
            Else
                Dim valueSetWord As String = String.Empty
                Dim allText As String = String.Empty
                For i As Integer = 0 To ValueSets.Count - 1
                    valueSetWord = ValueSets(i).ModifiedWord
                    ' Blank codes are skipped, and each code is checked trimmed as a single word.
                    If valueSetWord.Trim <> String.Empty Then
                        If Utilities.IsBadWord(valueSetWord.Trim, True) Then
                            count += 1
                        End If
                    End If
                Next
                ' The key and script lists are each checked as one run of text with the commas
                ' removed; for example, "a,b,c" is checked as "abc", so words formed across
                ' neighbouring entries are counted.
                If Not DecoderKey = String.Empty Then
                    allText = DecoderKey.Replace(",", "")
                    count += Utilities.BadWordsInText(allText, True)
                End If
                If Not DecoderScript = String.Empty Then
                    allText = DecoderScript.Replace(",", "")
                    count += Utilities.BadWordsInText(allText, True)
                End If

                BadWordCount = count
                Return count
            End If
        End Function

#End Region

#Region "Create Exercises"

        ''' <summary>
        ''' Replaces Items with one DecodingExercise per value set, in order, each with
        ''' ExerciseIndex equal to its position.
        ''' </summary>
        Public Sub CreateExercises()
            Dim exercise As DecodingExercise = Nothing
            Items.Clear()
            Try
                For i As Integer = 0 To ValueSets.Count - 1
                    exercise = New DecodingExercise(ValueSets(i))
                    exercise.ExerciseIndex = i
                    Items.Add(exercise)
                Next
            Finally

            End Try
        End Sub

        Public Sub CreateStructure()
            For Each exercise As ActivityItem In Items
                exercise.CreateStructure()
            Next
        End Sub

        ''' <summary>
        ''' Each exercise is formatted first, then SetAnswerLines evens out the line widths, and
        ''' dimensions are calculated only after that step.
        ''' </summary>
        Public Sub RefreshStructure()
            For Each exercise As DecodingExercise In Items
                exercise.RefreshStructureFormat(Appearance.MyFont, Appearance.MyColor, Appearance.MyKeyColor, Appearance.MyAnswerLineColor, _
                                                Appearance.MyAnswerLineWidth, Appearance.MyAnswerLineVisibility, TextCase, KeyCase, Appearance.MyAnswerLineDashStyle)
                exercise.RefreshExerciseNumber(Numbering.MyFont, Numbering.MyColor)
            Next
            SetAnswerLines()
            For Each exercise As DecodingExercise In Items
                exercise.CalculateDimensions()
            Next
        End Sub

        ''' <summary>
        ''' Every answer line takes the widest label width. For example, labels of 40, 65 and 52
        ''' give all three lines a width of 65; with no items, nothing is set.
        ''' </summary>
        Public Sub SetAnswerLines()
            Dim maxWidth As Integer
            Dim itemWidth As Integer
            For Each exercise As DecodingExercise In Items
                itemWidth = exercise.AcquireAnswerLabelWidth
                If itemWidth > maxWidth Then maxWidth = itemWidth
            Next
            For Each exercise As DecodingExercise In Items
                exercise.AnswerLineWidth = maxWidth
            Next
        End Sub

        ''' <summary>
        ''' Lays out instructions, the decoder table and the exercises in rows of columnCount items,
        ''' then the banks. It adds the finished element to the column and grows the column's height
        ''' by it.
        ''' </summary>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
            Dim loop1 As Integer
            Dim loop2 As Integer
            Dim loop3 As Integer
            Dim cumulativeItemHeight As Integer
            Dim horPadding As Integer = Appearance.Padding.Left + Appearance.Border.LineWidth
            Dim horPadding2 As Integer = Appearance.Padding.Right + Appearance.Border.LineWidth
            ' Border width is subtracted once inside each padding value and twice more here. For
            ' example, a column 500 wide with padding 10 on each side and a border of 1 gives 500
            ' - 11 - 11 - 2 = 476.
            Dim usableWidth As Integer = column.Width - horPadding - horPadding2 - (Appearance.Border.LineWidth * 2)
            Dim columnCount As Integer
            Dim columnSpace As Integer
            Dim columnItemWidth As Integer
            ' Falls back to two columns when the setting does not parse as an integer.
            If Not Integer.TryParse(Appearance.Columns, columnCount) Then
                columnCount = 2
            End If
            ' Two columns split the width less an 8-unit gap, so 476 gives 476 \ 2 - 8 = 230 per
            ' item. Any other count gives each item the full usable width.
            If columnCount = 2 Then
                columnSpace = 8
                columnItemWidth = usableWidth \ columnCount - columnSpace
            Else
                columnItemWidth = usableWidth
            End If

            ' The table is rebuilt at the current usable width on every layout pass, with the
            ' hints applied.
            BuildDecoder(usableWidth)
            Dim verSpace As Integer = Appearance.VerticalSpacing
            Dim displayElement As DisplayElement = Nothing
            Dim displayStack As DisplayStack = Nothing
            Try
                displayElement = New DisplayElement
                displayElement.DataElementIndex = Index
                displayElement.DataSectionIndex = column.SectionIndex
                displayElement.Width = column.Width
                displayElement.BackgroundColor = Appearance.MyBackgroundColor
                displayElement.Padding = Appearance.Padding
                displayElement.Border = Appearance.Border
                displayStack = New DisplayStack(usableWidth, horPadding)
                Instructions.AddToDisplayRow(displayStack, Index, Numbering.MyFont, Numbering.MyColor)
                ' When the decoder is visible, a clone of it sits under the instructions, and the
                ' stack grows by its height plus the bottom padding.
                If MyDecoderProperties.Visible Then
                    Decoder.ElementIndex = Index
                    Decoder.SectionIndex = column.SectionIndex
                    Decoder.SetLocationLeft(displayStack.CurrentLeft, displayStack.Width)
                    Decoder.SetLocationTop(displayStack.CurrentTop)
                    displayStack.MyItems.Add(Decoder.Clone)
                    displayStack.CurrentTop += Decoder.Height + MyDecoderProperties.BottomPadding
                    displayStack.Height += Decoder.Height + MyDecoderProperties.BottomPadding
                End If
                ' The first row's height includes everything already in the stack (instructions
                ' and decoder) plus AcquireRowHeight for items 0 to columnCount - 1.
                cumulativeItemHeight = displayStack.Height + AcquireRowHeight(0, columnCount - 1)
                ' loop1 counts items in the current row, loop2 counts all items placed, and loop3
                ' counts items since the row height was last computed. Every item in a row gets
                ' the same row height.
                For Each activityItem As ActivityItem In Items
                    If loop3 = columnCount Then
                        cumulativeItemHeight = AcquireRowHeight(loop2, loop2 + columnCount - 1)
                        loop3 = 0
                    End If
                    activityItem.ElementIndex = Index
                    activityItem.SectionIndex = column.SectionIndex
                    activityItem.Width = columnItemWidth
                    activityItem.Height = cumulativeItemHeight
                    activityItem.SetLocationLeft(displayStack.CurrentLeft, columnItemWidth)
                    activityItem.SetLocationTop(displayStack.CurrentTop)
                    displayStack.CurrentLeft += columnItemWidth
                    displayStack.MyItems.Add(activityItem.Clone)
                    loop2 += 1
                    loop1 += 1
                    loop3 += 1
                    ' A row closes when it is full or after the last item. For example, five items
                    ' in two columns give rows of 2, 2 and 1 items.
                    If loop1 > columnCount - 1 Or loop2 > Items.Count - 1 Then
                        displayStack.Height = cumulativeItemHeight + verSpace
                        displayElement.Height += displayStack.Height
                        displayElement.DisplayStacks.Add(displayStack)
                        displayStack = New DisplayStack(usableWidth, horPadding)
                        loop1 = 0
                    End If
                Next

                ' The banks go below the exercise rows, clues first and then words.
                CluesBank.AddToDisplayElement(displayElement)
                WordBank.AddToDisplayElement(displayElement)

                ' Vertical padding and both border widths are added once, after all content
                ' heights.
                displayElement.Height += (Appearance.Padding.Top + Appearance.Padding.Bottom + (Appearance.Border.LineWidth * 2))
                column.Height += displayElement.Height
                column.Elements.Add(displayElement)
            Finally

            End Try
        End Sub

#End Region
        ''' <summary>
        ''' On OK, the whole set is regenerated with new words and a new cipher. The method returns
        ''' True whichever button closed the dialog.
        ''' </summary>
        Public Overrides Function EditBadWords() As Boolean
            Using badWordOptionsform As New FormBadWordOptions
                Dim dr As DialogResult = badWordOptionsform.ShowDialog()
                If dr = Windows.Forms.DialogResult.OK Then
                    ExerciseSetGenerate()
                End If
            End Using
            Return True
        End Function

        ''' <summary>
        ''' Only ButtonEditFont2 is handled here, and it goes to the decoder font; every other id
        ''' goes to the base class.
        ''' </summary>
        Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
            If propertyId = PropertyIdEnumeration.ButtonEditFont2 Then
                Return EditMyDecoderFont()
            Else
                Return MyBase.EditItem(propertyId)
            End If
        End Function

        ''' <summary>
        ''' The dialog works on a clone of the font, and the property receives a clone of the result
        ''' only on OK. The return value is True only when OK was chosen.
        ''' </summary>
        Private Function EditMyDecoderFont() As Boolean
            Using fontDialog As New FormFontDialog
                fontDialog.HideColorOption = True
                fontDialog.MyFont = CType(MyDecoderProperties.DecoderFont.Clone, Font)
                Dim dr As DialogResult = fontDialog.ShowDialog()
                If dr = Windows.Forms.DialogResult.OK Then
                    MyDecoderProperties.DecoderFont = CType(fontDialog.MyFont.Clone, Font)
                    Return True
                Else
                    Return False
                End If
            End Using
        End Function

#Region "IO"
        ''' <summary>
        ''' The sections are written in the same order ReadElement reads them: General, decoder
        ''' properties, bad word options, ValueSets, then the base data.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As Xml.XmlTextWriter) As Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            ' The element name is the one set in the constructor, which ReadElement's caller must
            ' match to this activity type.
            writer.WriteStartElement(ElementName, "http://www.zallalor.com")
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = MyDecoderProperties.WriteProperties(writer)
            writer = BadWordOptions.WriteProperties(writer)

            writer = ValueSets.WriteXml(writer, "ValueSets")
            writer = MyBase.WriteElement(writer)
            writer.WriteEndElement()

            Return writer
        End Function

        ''' <summary>
        ''' Writes the settings without ValueSets, so saved options carry no generated words.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As Xml.XmlTextWriter) As Xml.XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            writer = MyDecoderProperties.WriteProperties(writer)
            writer = XmlUtilities.WriteProperties(writer, Me, "General")
            writer = BadWordOptions.WriteProperties(writer)
            writer = MyBase.WriteOptions(writer)

            Return writer
        End Function

        ''' <summary>
        ''' Restores settings and ValueSets only; SetupAfterOpen later rebuilds the cipher table and
        ''' hints from the restored strings.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing Then Exit Sub
            XmlUtilities.ReadProperties(myIterator, Me, "General")
            MyDecoderProperties.ReadProperties(myIterator)
            BadWordOptions.ReadProperties(myIterator)
            ValueSets.ReadXml(myIterator, "ValueSets", "Wordlists.DecodingValueSet")
            MyBase.ReadElement(myIterator)

        End Sub
        ''' <summary>
        ''' Mirrors WriteOptions, reading settings without ValueSets.
        ''' </summary>
        Public Overrides Sub ReadOptions(ByVal myIterator As Xml.XPath.XPathNodeIterator)
            If myIterator Is Nothing Then Exit Sub

            XmlUtilities.ReadProperties(myIterator, Me, "General")

            MyDecoderProperties.ReadProperties(myIterator)
            BadWordOptions.ReadProperties(myIterator)

            MyBase.ReadOptions(myIterator)

        End Sub
#End Region
        ''' <summary>
        ''' MemberwiseClone is shallow, so ValueSets, Decoder, m_myDecoder and m_myHints are copied
        ''' here so that the clone does not share them.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim wordlist As Decoding = CType(MemberwiseClone(), Decoding)
            wordlist._valueSets = CType(ValueSets.Clone, TCollection(Of DecodingValueSet))
            wordlist.Decoder = CType(Decoder.Clone, DecodingTable)
            ' The new list holds the same DecoderItem objects as this one; only the list itself is
            ' separate.
            wordlist.m_myDecoder = New TCollection(Of DecoderItem)
            For Each dItem As DecoderItem In m_myDecoder
                wordlist.m_myDecoder.Add(dItem)
            Next
            wordlist.m_myHints = CType(m_myHints.Clone, Hints)
            ' CloneBase handles the members inherited from WordlistActivity after this type's own
            ' members are copied.
            wordlist = CType(WordlistActivity.CloneBase(wordlist), Decoding)
            Return wordlist
        End Function


    End Class

End Namespace
