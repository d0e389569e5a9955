Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath

Namespace Sentences
    ''' <summary>
    ''' One entry of a sentence collection (.vsc): the sentence text and whether it is active.
    ''' Every field is a value type or a string, so Clone can be a plain member copy.
    ''' </summary>
    Public Class Sentence
        Implements ICloneable, IWriteRead

        ''' <summary>
        ''' A new sentence starts active, with empty text rather than Nothing.
        ''' </summary>
        Public Sub New()
            IsActive = True
            OriginalText = String.Empty
        End Sub

        <Browsable(True)> Public Property IsActive() As Boolean

        <Browsable(True)> Public Property OriginalText() As String

#Region "File IO"
        ''' <summary>
        ''' Writes the "Sentence" group. A Nothing writer is handed back without anything being
        ''' written.
        ''' </summary>
        Public Function WriteXml(ByVal myWriter As XmlTextWriter) As XmlTextWriter Implements IWriteRead.WriteXml
            If myWriter IsNot Nothing Then myWriter = XmlUtilities.WriteProperties(myWriter, Me, "Sentence")
            Return myWriter
        End Function

        Public Sub ReadXml(ByVal myIterator As XPathNodeIterator) Implements IWriteRead.ReadXml
            If myIterator IsNot Nothing Then XmlUtilities.ReadProperties(myIterator, Me)
        End Sub
#End Region

        Public Function Clone() As Object Implements ICloneable.Clone
            Return CType(Me.MemberwiseClone, Sentence)
        End Function

    End Class
End Namespace
