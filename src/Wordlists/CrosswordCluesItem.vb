' Holds one line of a crossword clue list: the clue text and its number as a string. Heading lines
' created by Crossword leave the number unset. Items are saved and loaded through XmlUtilities
' property reflection under "ClueItem", and copied member by member.
Imports System.ComponentModel

Namespace Wordlists
    Public Class CrosswordCluesItem
        Implements ICloneable, IWriteRead

        Private _clue As String
        <Browsable(True)>
        Public Property Clue() As String
            Get
                Return _clue
            End Get
            Set(value As String)
                _clue = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as text, such as "3". It stays Nothing for the Across and Down heading items.
        ''' </summary>
        Private _clueNumber As String
        <Browsable(True)>
        Public Property ClueNumber() As String
            Get
                Return _clueNumber
            End Get
            Set(value As String)
                _clueNumber = value
            End Set
        End Property

        Public Sub New()
        End Sub

        '' Write/ReadXML
        Public Function WriteXml(myWriter As Xml.XmlTextWriter) As Xml.XmlTextWriter Implements IWriteRead.WriteXml
            ' A null writer is returned unchanged and nothing is written.
            If myWriter IsNot Nothing Then
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ClueItem")
            End If
            Return myWriter
        End Function

        Public Sub ReadXml(myIterator As Xml.XPath.XPathNodeIterator) _
            Implements IWriteRead.ReadXml
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me)
            End If
        End Sub

        ''' <summary>
        ''' The copy shares the two string references, which is harmless because .NET strings are
        ''' immutable.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim my As CrosswordCluesItem = CType(MemberwiseClone(), CrosswordCluesItem)
            Return my
        End Function

    End Class

End Namespace
