' Loads word lists from XML files into collections of WordItem, offering a built-in ten-word list
' when a file can't be read. GetWordPoolFromList opens a list with activeOnly True, then copies
' its active items, visiting them in the order from GetRandomIndexArray when there are more than
' 200. OpenWordList finds the list element under one of four name and namespace pairs and turns
' each child element into a WordItem. Every failure path in OpenWordList goes through
' FileCannotBeOpened, and a Yes answer swaps in GetDefaultWordList, which also sets
' FormWorkspace.IsDefaultWordList. GetSafetyWord supplies a separate placeholder item.
Imports System.Windows.Forms
Imports ZallaLor.VocabularyWF5.Utilities

Namespace Wordlists
    Module WordListUtilities
        Public Function GetWordPoolFromList(ByVal filePath As String) As MyCollections.TCollection(Of WordItem)
            Dim wholeWordList As MyCollections.TCollection(Of WordItem) = OpenWordList(filePath, True)
            Dim wordPoolList As New MyCollections.TCollection(Of WordItem)
            ' Lists of 200 or fewer keep file order; larger ones are walked through the index list
            ' GetRandomIndexArray builds from the count, each of its first Count entries used as
            ' an index.
            If wholeWordList.Count > 200 Then
                Dim indexArrayList As ArrayList = GetRandomIndexArray(wholeWordList.Count, wholeWordList.Count)
                Dim index As Integer
                For i As Integer = 0 To wholeWordList.Count - 1
                    index = CInt(indexArrayList(i))
                    ' Items are added by reference, so the pool shares WordItem instances with the
                    ' loaded list.
                    If wholeWordList(index).IsActive Then wordPoolList.Add(wholeWordList(index))
                Next
            Else
                For i As Integer = 0 To wholeWordList.Count - 1
                    If wholeWordList(i).IsActive Then wordPoolList.Add(wholeWordList(i))
                Next
            End If
            Return wordPoolList
        End Function

        ''' <summary>
        ''' Empty path, unreadable document or no list element each show the prompt; Yes returns the
        ''' default list and No an empty collection, so the result is never Nothing.
        ''' </summary>
        Public Function OpenWordList(ByVal filePath As String, ByVal activeOnly As Boolean) As MyCollections.TCollection(Of WordItem)
            Dim wordList As New MyCollections.TCollection(Of WordItem)
            If filePath = String.Empty Then
                Dim result As DialogResult = FileCannotBeOpened()
                If result = Windows.Forms.DialogResult.Yes Then wordList = GetDefaultWordList()
                Return wordList
            End If
            Dim d As New Xml.XmlDocument
            ' The new XmlDocument above is replaced here, and a Nothing result is treated as an
            ' unreadable file.
            d = XmlUtilities.GetNewXmlDocumentForRead(filePath)
            If d Is Nothing Then
                Dim result As DialogResult = FileCannotBeOpened()
                If result = Windows.Forms.DialogResult.Yes Then wordList = GetDefaultWordList()
                Return wordList
            End If
            Dim root As Xml.XPath.XPathNavigator = d.CreateNavigator
            ' Select all the properties of WordList object.
            Dim propsIterator As Xml.XPath.XPathNodeIterator = root.SelectDescendants("Wordlist", "Schoolhouse Technologies", False)
            If propsIterator.Count = 0 Then propsIterator = root.SelectDescendants("WordList", "Schoolhouse Technologies", False)
            If propsIterator.Count = 0 Then propsIterator = root.SelectDescendants("Wordlist", "http://www.zallalor.com", False)
            If propsIterator.Count = 0 Then propsIterator = root.SelectDescendants("WordList", "http://www.zallalor.com", False)
            ' Only the first matching list element is read; any later ones are ignored.
            If Not propsIterator.MoveNext() Then
                Dim result As DialogResult = FileCannotBeOpened()
                If result = Windows.Forms.DialogResult.Yes Then wordList = GetDefaultWordList()
                Return wordList
            End If
            ' Each child element of the list is one word entry, and that entry's own child
            ' elements are its properties.
            propsIterator = propsIterator.Current.SelectChildren(Xml.XPath.XPathNodeType.Element)
            While propsIterator.MoveNext()
                Dim newItem As New WordItem
                Dim propertyIterator As Xml.XPath.XPathNodeIterator
                propertyIterator = propsIterator.Current.SelectChildren(Xml.XPath.XPathNodeType.Element)
                ' Starting at True makes an entry without an IsActive element count as active; an
                ' unparseable value makes TryParse set active to False, so the entry is skipped
                ' under activeOnly while its IsActive property stays True.
                Dim active As Boolean = True
                While propertyIterator.MoveNext()
                    ' Element names are matched case-insensitively through invariant uppercasing;
                    ' names not listed, including the variant-word properties, are skipped.
                    Select Case propertyIterator.Current.Name.ToUpper(Globalization.CultureInfo.InvariantCulture)
                        Case "ISACTIVE"
                            If Boolean.TryParse(propertyIterator.Current.Value, active) Then newItem.IsActive = active
                        Case "WORD"
                            newItem.Word = propertyIterator.Current.Value
                        Case "LEVEL"
                            newItem.Level = propertyIterator.Current.Value
                        Case "CLASSIFICATION"
                            newItem.Classification = propertyIterator.Current.Value
                        Case "CLUE1"
                            newItem.Clue1 = propertyIterator.Current.Value
                        Case "CLUE2"
                            newItem.Clue2 = propertyIterator.Current.Value
                        Case "CLUE3"
                            newItem.Clue3 = propertyIterator.Current.Value


                        ' "CLUE" also fills Clue1, so when both Clue and Clue1 appear the later
                        ' element wins.
                        Case "CLUE"
                            newItem.Clue1 = propertyIterator.Current.Value

                    End Select
                End While
                ' With activeOnly False every entry is kept and its IsActive value is left for the
                ' caller to check.
                If activeOnly Then
                    If active Then wordList.Add(newItem)
                Else
                    wordList.Add(newItem)
                End If
            End While
            Return wordList
        End Function

        Public Function FileCannotBeOpened() As DialogResult
            ' Returns the user's Yes or No; callers load the default list only on Yes.
            Return ShowWarningMessageYesNo("The word list file cannot be opened. The file may be damaged or is not a word list file. " & vbCrLf & vbCrLf & "Do you want to load a default word list?")
        End Function

        Public Function GetDefaultWordList() As MyCollections.TCollection(Of WordItem)
            Dim newItem As WordItem = Nothing
            Dim wordList As New MyCollections.TCollection(Of WordItem)
            ' The shared flag is set before the list is built, so callers can tell default words
            ' from loaded ones.
            FormWorkspace.IsDefaultWordList = True
            newItem = New WordItem
            ' All ten default entries are active and share one classification, with Level stored
            ' as text.
            newItem.IsActive = True
            newItem.Word = "addition"
            newItem.Level = "5"
            newItem.Classification = "Spelling 5"
            newItem.Clue1 = "7 + 7 + 4 + 3 + 9 ="
            wordList.Add(newItem)

            newItem = New WordItem
            newItem.IsActive = True
            newItem.Word = "ancient"
            newItem.Level = "8"
            newItem.Classification = "Spelling 5"
            newItem.Clue1 = "Very, very old."
            wordList.Add(newItem)

            newItem = New WordItem
            newItem.IsActive = True
            newItem.Word = "bicycle"
            newItem.Level = "6"
            newItem.Classification = "Spelling 5"
            newItem.Clue1 = "You can ride one of these."
            wordList.Add(newItem)

            newItem = New WordItem
            newItem.IsActive = True
            newItem.Word = "cow"
            newItem.Level = "2"
            newItem.Classification = "Spelling 5"
            newItem.Clue1 = "It gives milk."
            wordList.Add(newItem)

            newItem = New WordItem
            newItem.IsActive = True
            newItem.Word = "drawer"
            newItem.Level = "8"
            newItem.Classification = "Spelling 5"
            newItem.Clue1 = "Something to put socks in."
            wordList.Add(newItem)

            newItem = New WordItem
            newItem.IsActive = True
            newItem.Word = "grasshopper"
            newItem.Level = "5"
            newItem.Classification = "Spelling 5"
            newItem.Clue1 = "An insect."
            wordList.Add(newItem)

            newItem = New WordItem
            newItem.IsActive = True
            newItem.Word = "highway"
            newItem.Level = "5"
            newItem.Classification = "Spelling 5"
            newItem.Clue1 = "You can drive on this."
            wordList.Add(newItem)

            newItem = New WordItem
            newItem.IsActive = True
            newItem.Word = "jungle"
            newItem.Level = "4"
            newItem.Classification = "Spelling 5"
            newItem.Clue1 = "Rudyard Kipling wrote a book called, The ______ Book."
            wordList.Add(newItem)

            newItem = New WordItem
            newItem.IsActive = True
            newItem.Word = "marshmallows"
            newItem.Level = "8"
            newItem.Classification = "Spelling 5"
            newItem.Clue1 = "Roast these over the fire."
            wordList.Add(newItem)

            newItem = New WordItem
            newItem.IsActive = True
            newItem.Word = "rainbow"
            newItem.Level = "6"
            newItem.Classification = "Spelling 5"
            newItem.Clue1 = "You might see this in the sky after it rains."
            wordList.Add(newItem)
            Return wordList
        End Function

        Public Function GetSafetyWord() As WordItem
            ' A one-letter word with a matching one-letter clue and empty level and
            ' classification; it is returned on its own and not added to any list here.
            Dim newItem As New WordItem
            newItem.IsActive = True
            newItem.Word = "x"
            newItem.Level = String.Empty
            newItem.Classification = String.Empty
            newItem.Clue1 = "x"
            Return newItem
        End Function
    End Module
End Namespace
