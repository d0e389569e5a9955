' Holds one question's data (word, modified word, text case, clue, diagonal flag and grid size) as
' browsable properties. WriteXml passes all of them to XmlUtilities under the "ValueSet" label,
' and ReadXml reads them back. Clone returns a field-by-field copy.
Imports System.ComponentModel

Namespace Wordlists
    Public Class SecretTrailsValueSet
        Implements ICloneable
        Implements IWriteRead

#Region " Properties "

        <Browsable(True)> _
        Public Property Word() As String

        <Browsable(True)> _
        Public Property ModifiedWord() As String

        <Browsable(True)> _
        Public Property TextCase() As Integer

        <Browsable(True)> _
        Public Property Clue() As String

        <Browsable(True)> _
        Public Property AllowDiagonal() As Boolean

        <Browsable(True)> _
        Public Property GridSize() As String

#End Region

#Region " Constructors "

        ''' <summary>
        ''' The four strings start as String.Empty rather than Nothing, so a new set can be written
        ''' before any value is assigned. TextCase starts at 0 and AllowDiagonal at False.
        ''' </summary>
        Public Sub New()
            Word = String.Empty
            ModifiedWord = String.Empty
            Clue = String.Empty
            GridSize = String.Empty
        End Sub

#End Region

#Region " Interface Functions "

        ''' <summary>Writes element into the .hwp file.</summary>
        Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml

            ' A null writer is not an error; nothing is written and Nothing is handed back.
            If myWriter IsNot Nothing Then
                'just write properties - for now
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")

            End If
            'return writer
            Return myWriter

        End Function

        ''' <summary>Reads element under the Reader child nodes.</summary>
        Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml

            ' A null iterator reads nothing, leaving the constructor defaults in place.
            If myIterator IsNot Nothing Then
                'just read properties - for now
                XmlUtilities.ReadProperties(myIterator, Me)

            End If

        End Sub

#End Region

#Region " Clone "

        ''' <summary>
        ''' MemberwiseClone is enough because every field is a string, integer or boolean, so the
        ''' copy can change without affecting the original.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone

            'create copy
            Dim myClone As SecretTrailsValueSet = CType(Me.MemberwiseClone, SecretTrailsValueSet)

            'return copy
            Return myClone

        End Function

#End Region

    End Class

End Namespace
