' Holds one matching question's data: the word, the chosen clue and a text case code. Its
' properties are saved as XML under "ValueSet" and read back, and Clone gives a shallow copy,
' which here covers two strings and an integer.
Imports System.Xml.XPath
Namespace Wordlists
Public Class MatchingValueSet
    Implements ICloneable, IWriteRead

    <ComponentModel.Browsable(True)> _
    Public Property Word As String = String.Empty
    <ComponentModel.Browsable(True)> _
    Public Property TextCase As Integer
    <ComponentModel.Browsable(True)> _
    Public Property Clue As String = String.Empty

    Public Function WriteXml(ByVal myWriter As Xml.XmlTextWriter) As Xml.XmlTextWriter Implements IWriteRead.WriteXml
        If Not myWriter Is Nothing Then
            myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
        End If

        Return myWriter
    End Function

    Public Sub ReadXml(ByVal myIterator As XPathNodeIterator) Implements IWriteRead.ReadXml
        If Not myIterator Is Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me)
        End If
    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        Dim myActivity As MatchingValueSet = CType(MemberwiseClone(), MatchingValueSet)
        Return myActivity
    End Function
End Class
End Namespace
