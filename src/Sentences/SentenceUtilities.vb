Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.XPath
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Sentences
    ''' <summary>
    ''' Reading of sentence collection files (.vsc) and the built-in sentences used when no file can
    ''' be read. The file holds a "Sentences" element in the http://www.zallalor.com namespace with
    ''' one "Item" per sentence, each holding "IsActive" and "Text" (see FormSentences.SaveCollection).
    ''' </summary>
    Module SentenceUtilities

        ''' <summary>
        ''' Reads the sentences of a collection file in file order. With activeOnly, inactive
        ''' sentences are left out. A path that is empty or a file that cannot be read gives an
        ''' empty collection; the caller decides whether to ask for the defaults (FileCannotBeOpened).
        ''' </summary>
        Public Function OpenSentences(ByVal filePath As String, ByVal activeOnly As Boolean) As TCollection(Of Sentence)
            Dim sentences As New TCollection(Of Sentence)
            If filePath = String.Empty Then Return sentences

            Dim d As XmlDocument = XmlUtilities.GetNewXmlDocumentForRead(filePath)
            If d Is Nothing Then Return sentences

            Dim root As XPathNavigator = d.CreateNavigator
            Dim propsIterator As XPathNodeIterator = root.SelectDescendants("Sentences", "http://www.zallalor.com", False)
            If propsIterator.Count = 0 Then propsIterator = root.SelectDescendants("Sentences", String.Empty, False)
            If propsIterator.Count = 0 Then Return sentences

            ' Only the first collection element is read. Each of its child elements is one sentence.
            propsIterator.MoveNext()
            propsIterator = propsIterator.Current.SelectChildren(XPathNodeType.Element)
            While propsIterator.MoveNext()
                Dim newSentence As New Sentence
                Dim propertyIterator As XPathNodeIterator = propsIterator.Current.SelectChildren(XPathNodeType.Element)
                ' An entry with no ISACTIVE element counts as active.
                Dim active As Boolean = True
                While propertyIterator.MoveNext()
                    Select Case propertyIterator.Current.Name.ToUpper(Globalization.CultureInfo.InvariantCulture)
                        Case "ISACTIVE"
                            If Not Boolean.TryParse(propertyIterator.Current.Value.Trim, active) Then active = True
                        Case "TEXT", "ORIGINALTEXT"
                            newSentence.OriginalText = propertyIterator.Current.Value
                    End Select
                End While
                newSentence.IsActive = active
                ' Entries with no text are not sentences.
                If newSentence.OriginalText.Trim <> String.Empty Then
                    If activeOnly Then
                        If active Then sentences.Add(newSentence)
                    Else
                        sentences.Add(newSentence)
                    End If
                End If
            End While
            Return sentences
        End Function

        Public Function FileCannotBeOpened() As DialogResult
            Return Utilities.ShowWarningMessageYesNo("The sentence collection file cannot be opened. The file may be damaged or is not a sentence collection file. " & vbCrLf & vbCrLf & "Do you want to load a default sentence collection?")
        End Function

        ''' <summary>
        ''' A fresh collection of ten active sentences, used when no collection file can be read.
        ''' </summary>
        Public Function GetDefaultSentences() As TCollection(Of Sentence)
            Dim sentences As New TCollection(Of Sentence)
            Dim texts() As String = { _
                "The children planted sunflower seeds in the school garden.", _
                "My grandmother bakes fresh bread every Saturday morning.", _
                "The library will be closed on the first day of spring.", _
                "A small brown dog followed us all the way home from the park.", _
                "We packed sandwiches, apples and juice for the class picnic.", _
                "The bus was late because of the heavy snow on the hill.", _
                "Our teacher read us a story about a brave young sailor.", _
                "The kitten climbed the tall tree and could not get down.", _
                "Please put your books away before you leave the room.", _
                "The river was so clear that we could see the fish swimming."}
            For Each text As String In texts
                Dim newSentence As New Sentence
                newSentence.IsActive = True
                newSentence.OriginalText = text
                sentences.Add(newSentence)
            Next
            Return sentences
        End Function

        ''' <summary>
        ''' A single active sentence that keeps an activity from being left without questions.
        ''' </summary>
        Public Function GetSafetySentence() As Sentence
            Dim newSentence As New Sentence
            newSentence.IsActive = True
            newSentence.OriginalText = "This is a sentence."
            Return newSentence
        End Function

    End Module
End Namespace
