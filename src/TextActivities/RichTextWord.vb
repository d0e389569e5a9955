' Models one word of rich text as an ordered collection of RichTextCharacter items, with WordText
' kept as the running join of their Text. AddCharacter is the path that fills both in step. Clone
' copies the word and gives the copy the collection returned by Characters.Clone. WriteXml emits a
' Word element holding Properties and Characters children, and ReadXml reads those children back
' from the first matching Word element.
Imports System.ComponentModel
Imports ZallaLor.VocabularyWF5.MyCollections
Imports System.Xml.XPath

Namespace TextActivities
Public Class RichTextWord
    Implements ICloneable
    Implements IWriteRead

    Private _characters As New TCollection(Of RichTextCharacter)


    Public Sub New()
        WordText = String.Empty
    End Sub

    Public ReadOnly Property Characters() As TCollection(Of RichTextCharacter)
        Get
            Return _characters
        End Get
    End Property

    <Browsable(True)>
    Public Property WordText() As String
    <Browsable(True)>
    Public Property WordRtf() As String
    ''' <summary>
    ''' Only this method appends to WordText; adding through Characters directly leaves WordText
    ''' unchanged. For example, adding "c", "a" and "t" to a new word gives WordText "cat".
    ''' </summary>
    Friend Sub AddCharacter(richTextChar As RichTextCharacter)
        Characters.Add(richTextChar)
        WordText &= richTextChar.Text
    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        Dim word As RichTextWord = DirectCast(Me.MemberwiseClone(), RichTextWord)

        ' MemberwiseClone copies the collection reference, so it is replaced here with the result
        ' of the collection's own Clone.
        word._characters = DirectCast(Me.Characters.Clone(), TCollection(Of RichTextCharacter))
        Return word
    End Function

    Public Function WriteXml(myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml
        ' With a Nothing writer nothing is written and Nothing is returned.
        If myWriter IsNot Nothing Then

            myWriter.WriteStartElement("Word")

            myWriter = XmlUtilities.WriteProperties(myWriter, Me, "Properties")
            myWriter = Characters.WriteXml(myWriter, "Characters")

            myWriter.WriteEndElement()
        End If

        Return myWriter
    End Function

    Public Sub ReadXml(myIterator As XPathNodeIterator) Implements IWriteRead.ReadXml
        If myIterator IsNot Nothing Then
            ' Because matchSelf is True, the current node counts if it is itself a Word element;
            ' MoveNext takes the first match.
            Dim wordIterator As XPathNodeIterator = myIterator.Current.SelectDescendants("Word", "http://www.zallalor.com", True)
            wordIterator.MoveNext()
            Dim myChildIterator As XPathNodeIterator = wordIterator.Current.SelectChildren(XPathNodeType.Element)
            Do While myChildIterator.MoveNext()
                ' Names are uppercased, so child element names match regardless of case, and the
                ' children can come in either order.
                Select Case myChildIterator.Current.Name.ToUpperInvariant
                    Case "PROPERTIES"
                        XmlUtilities.ReadProperties(myChildIterator, Me)
                    Case "CHARACTERS"
                        Characters.ReadXml(myChildIterator, "Characters", "TextActivities.RichTextCharacter")
                End Select
            Loop

            XmlUtilities.ReadProperties(myIterator, Me)
        End If




    End Sub

End Class

End Namespace
