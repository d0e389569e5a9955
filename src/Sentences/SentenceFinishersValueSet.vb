' Holds one sentence-finishers question's original sentence and its cut version, and moves them to
' and from XML through XmlUtilities under a "ValueSet" group. SentenceFinishers creates these
' during generation and saves and reads them with the activity. Each exercise reads both strings,
' for display and for the key. Clone is memberwise, which is enough because both fields are
' immutable Strings.
Imports System.Xml.XPath
Namespace Sentences

#Region " SentenceFinishersSet "

    Public Class SentenceFinishersValueSet
        Implements ICloneable, IWriteRead

        Public Sub New()
            OriginalSentence = String.Empty
            UnfinishedSentence = String.Empty
        End Sub

        <System.ComponentModel.Browsable(True)> _
        Public Property OriginalSentence As String

        <System.ComponentModel.Browsable(True)> _
        Public Property UnfinishedSentence As String


        Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IO.IWrite.WriteXml
            If myWriter IsNot Nothing Then
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            End If

            Return myWriter
        End Function


        ''' <summary>
        ''' A Nothing iterator leaves both sentences as they are.
        ''' </summary>
        Public Sub ReadXml(ByVal myIterator As XPathNodeIterator) Implements IO.IRead.ReadXml
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me)
            End If
        End Sub


        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim myClone As SentenceFinishersValueSet = CType(MemberwiseClone, SentenceFinishersValueSet)
            Return myClone
        End Function

    End Class

#End Region

End Namespace
