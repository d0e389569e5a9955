' Holds one line of rich text: its characters, its words, a selected word, its layout box,
' margin-line settings and a misspelled-word string. Clone starts from a member-wise copy, then
' gives the copy the results of cloning the character collection, the word collection and the
' selected word. WriteXml emits a TextLine element containing the property values, the selected
' word and the characters. ReadXml finds the first TextLine element and sends each child element,
' by name, back into the same members.
Namespace TextActivities
Public Class RichTextLine
    Implements System.ICloneable
    Implements IWriteRead

#Region "Members"

    ''' <summary>
    ''' Per-character entries of the line; the read-only Characters property hands out this same
    ''' instance, so callers fill and edit it in place.
    ''' </summary>
    Private _characters As New MyCollections.TCollection(Of RichTextCharacter)

    Private _words As New MyCollections.TCollection(Of RichTextWord)

    ''' <summary>
    ''' Starts as an empty word rather than Nothing, so Clone, WriteXml and ReadXml can call into it
    ''' directly unless the setter is given Nothing.
    ''' </summary>
    Private _selectedWord As New RichTextWord

    ''' <summary>
    ''' Height, Top, Left and Width are plain stored values; nothing in this class computes or
    ''' checks them.
    ''' </summary>
    Private _height As Integer

    Private _top As Integer

    Private _left As Integer

    Private _width As Integer

    Private _marginLineRight As Boolean

    Private _marginLineWidth As Integer

    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Private _misspelledWord As String = String.Empty

#End Region

#Region " Properties"

    Public ReadOnly Property Characters() As MyCollections.TCollection(Of RichTextCharacter)
        Get
            Return _characters
        End Get
    End Property

    Public ReadOnly Property Words() As MyCollections.TCollection(Of RichTextWord)
        Get
            Return _words
        End Get
    End Property

    Public Property SelectedWord() As RichTextWord
        Get
            Return _selectedWord
        End Get
        Set(ByVal Value As RichTextWord)
            ' Stores the given reference as is; the caller and this line then hold the same word
            ' object.
            _selectedWord = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal Value As Integer)
            _height = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Top() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Left() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal Value As Integer)
            _width = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property MarginLineRight() As Boolean
        Get
            Return _marginLineRight
        End Get
        Set(ByVal Value As Boolean)
            _marginLineRight = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property MarginLineWidth() As Integer
        Get
            Return _marginLineWidth
        End Get
        Set(ByVal Value As Integer)
            _marginLineWidth = Value
        End Set
    End Property


    <System.ComponentModel.Browsable(True)> _
    Public Property MisspelledWord() As String
        Get
            Return _misspelledWord
        End Get
        Set(ByVal value As String)
            _misspelledWord = value
        End Set
    End Property

#End Region

#Region " ICloneable Interface"

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' MemberwiseClone copies value fields and string references, but leaves the three
        ' collection and word fields pointing at the original's objects, hence the reassignments
        ' that follow.
        Dim richTextLine As RichTextLine = DirectCast(Me.MemberwiseClone(), RichTextLine)
        '--- Cast properties to correct Type
        richTextLine._characters = DirectCast(Me.Characters.Clone(), MyCollections.TCollection(Of RichTextCharacter))
        richTextLine._words = DirectCast(Me.Words.Clone(), MyCollections.TCollection(Of RichTextWord))
        ' Needs SelectedWord to be non-null, or the call raises NullReferenceException.
        richTextLine._selectedWord = DirectCast(Me.SelectedWord.Clone(), RichTextWord)
        Return richTextLine
    End Function

#End Region

#Region " IWriteRead Interface"
    ''' <summary>
    ''' Method to Write class to Xml
    ''' </summary>
    ''' <remarks></remarks>
    Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml
        ' With a null writer nothing is written and Nothing is returned.
        If Not myWriter Is Nothing Then
            '--- Write Class Header
            myWriter.WriteStartElement("TextLine")

            '------------ Write Properties
            myWriter = XmlUtilities.WriteProperties(myWriter, Me, "Properties")
            ' Inside TextLine the order is properties, then the selected word, then characters;
            ' ReadXml dispatches by element name, so it does not depend on this order.
            myWriter = Me.SelectedWord.WriteXml(myWriter)
            myWriter = Me.Characters.WriteXml(myWriter, "Characters")

            '--- Write Class End
            myWriter.WriteEndElement()
        End If
        Return myWriter
    End Function

    ''' <summary>
    ''' Method to Read Xml into the class
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
        If Not myIterator Is Nothing Then
            '--- Read Class
            Dim xmlNodeIterator As System.Xml.XPath.XPathNodeIterator = myIterator.Current.SelectDescendants("TextLine", "http://www.zallalor.com", True)
            ' Only the first matching TextLine is read; any later ones are left alone.
            xmlNodeIterator.MoveNext()
            '--- Read Children of TextLine
            Dim xmlNodeIterator2 As System.Xml.XPath.XPathNodeIterator = xmlNodeIterator.Current.SelectChildren(System.Xml.XPath.XPathNodeType.Element)
            Do While xmlNodeIterator2.MoveNext()
                ' Names are compared upper-cased with the invariant culture, so element-name case
                ' does not matter, and children with other names are skipped.
                Select Case xmlNodeIterator2.Current.Name.ToUpperInvariant
                    Case "PROPERTIES"
                        ' Assigns the values under the Properties element to this instance's
                        ' properties.
                        XmlUtilities.ReadProperties(xmlNodeIterator2, Me)
                    Case "WORD"
                        Me.SelectedWord.ReadXml(xmlNodeIterator2)
                    Case "CHARACTERS"
                        ' The type name string tells the collection which element type to build
                        ' for each entry it reads.
                        Me.Characters.ReadXml(xmlNodeIterator2, "Characters", "TextActivities.RichTextCharacter")
                End Select
            Loop
        End If
    End Sub

#End Region

#Region " ctors"

    Public Sub New()

    End Sub

#End Region

End Class
End Namespace
