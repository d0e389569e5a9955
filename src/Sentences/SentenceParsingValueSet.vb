' Holds the three texts a sentence-parsing exercise displays (the key sentence, the parsed
' sentence and the parsed items) and supports copying and XML persistence.
Option Explicit On
Option Strict On
Imports System.Xml
Imports System.ComponentModel
Namespace Sentences
Public Class SentenceParsingValueSet
    Implements ICloneable
    Implements IWriteRead

    ''' <summary>
    ''' Strings start empty, so labels filled from a fresh set get empty text rather than Nothing.
    ''' </summary>
    Public Sub New()
        Me.SentenceKey = String.Empty
        Me.ParsedSentence = String.Empty
        Me.ParsedItems = String.Empty
    End Sub

    <Browsable(True)> Public Property SentenceKey() As String
    <Browsable(True)> Public Property ParsedSentence() As String
    <Browsable(True)> Public Property ParsedItems() As String


#Region " Interface ICloneable "
    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' A shallow copy suffices because all three properties are immutable strings.
        Dim clonedValueSet As SentenceParsingValueSet = CType(Me.MemberwiseClone, SentenceParsingValueSet)
        Return clonedValueSet
    End Function
#End Region


#Region " Interface IWriteRead "
    Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml
        If Not myWriter Is Nothing Then
            ' Properties are written under the name ValueSet; a Nothing writer is returned
            ' unchanged.
            myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
        End If
        Return myWriter
    End Function

    Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
        If Not myIterator Is Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me)
        End If
    End Sub
#End Region
End Class
End Namespace
