' Holds the three text values of one missing-words item and moves them to and from XML through
' XmlUtilities. Writing puts them under a "ValueSet" group, and reading fills them back from an
' XPath iterator. Clone is a memberwise copy, which is enough because every field is an immutable
' String.
Imports System.Xml.XPath
Namespace Sentences

#Region " MissingWordsValueSet "

    Public Class MissingWordsValueSet
        Implements System.ICloneable, IWriteRead

        ''' <summary>
        ''' Sets all three properties to empty strings, so a new instance holds empty text rather
        ''' than Nothing.
        ''' </summary>
        Public Sub New()
            MissingWordsText = String.Empty
            AnswerText = String.Empty
            MissingWords = String.Empty
        End Sub

        <System.ComponentModel.Browsable(True)> _
        Public Property MissingWordsText As String

        <System.ComponentModel.Browsable(True)> _
        Public Property AnswerText As String

        <System.ComponentModel.Browsable(True)> _
        Public Property MissingWords As String


        Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IO.IWrite.WriteXml
            If myWriter IsNot Nothing Then
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            End If

            Return myWriter
        End Function


        ''' <summary>
        ''' A Nothing iterator leaves the current values as they are.
        ''' </summary>
        Public Sub ReadXml(ByVal myIterator As XPathNodeIterator) Implements IO.IRead.ReadXml
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me)
            End If
        End Sub


        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim myClone As MissingWordsValueSet = CType(MemberwiseClone, MissingWordsValueSet)
            Return myClone
        End Function

    End Class

#End Region

End Namespace
