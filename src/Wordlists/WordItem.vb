' Holds one word-list entry: its word and two variant spellings, level, classification, three
' clues and several flags. The constructor starts all text properties at String.Empty and both
' IsActive and IsCurrent at True. Saving and loading go through the shared WriteProperties and
' ReadProperties helpers, with "WordItem" as the element name on write. Clone is a memberwise
' copy, and Dispose only records that it ran.
Imports System.ComponentModel
Imports System.Xml
Imports ZallaLor.VocabularyWF5.Utilities

Namespace Wordlists
    Public Class WordItem
        Implements ICloneable, IDisposable, IWriteRead

        ''' <summary>
        ''' Text properties start empty rather than Nothing; Index, WordNumber, Selected and
        ''' IsPlaced keep their defaults of 0 and False.
        ''' </summary>
        Public Sub New()
            IsActive = True
            IsCurrent = True
            OriginalWord = String.Empty
            Word = String.Empty
            ModifiedWord = String.Empty
            Level = String.Empty
            Classification = String.Empty
            Clue1 = String.Empty
            Clue2 = String.Empty
            Clue3 = String.Empty
        End Sub

        ''' <summary>
        ''' Browsable(True) lets a property grid show each of these properties.
        ''' </summary>
        <Browsable(True)> Public Property Index() As Integer

        <Browsable(True)> Public Property IsActive() As Boolean

        <Browsable(True)> Public Property IsCurrent() As Boolean

        <Browsable(True)> Public Property OriginalWord() As String

        <Browsable(True)> Public Property Word() As String

        <Browsable(True)> Public Property ModifiedWord() As String

        <Browsable(True)> Public Property Level() As String

        <Browsable(True)> Public Property Classification() As String

        <Browsable(True)> Public Property Clue1() As String

        <Browsable(True)> Public Property Clue2() As String

        <Browsable(True)> Public Property Clue3() As String

        <Browsable(True)> Public Property Selected() As Boolean

        <Browsable(True)> Public Property IsPlaced() As Boolean

        <Browsable(True)> Public Property WordNumber() As Integer

#Region "File IO"
        ''' <summary>
        ''' A Nothing writer is returned as is and nothing is written; otherwise the result is
        ''' whatever writer WriteProperties returns.
        ''' </summary>
        Public Function WriteXml(ByVal myWriter As XmlTextWriter) As XmlTextWriter Implements IWriteRead.WriteXml
            If myWriter IsNot Nothing Then myWriter = WriteProperties(myWriter, Me, "WordItem")
            Return myWriter
        End Function

        Public Sub ReadXml(ByVal myIterator As XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
            ' A Nothing iterator leaves every property unchanged.
            If myIterator IsNot Nothing Then ReadProperties(myIterator, Me)
        End Sub
#End Region

        Public Function Clone() As Object Implements ICloneable.Clone
            ' Every property is an Integer, Boolean or String, and strings can't be changed in
            ' place, so a memberwise copy shares nothing that edits to one item could alter in the
            ' other.
            Dim myCol As WordItem = CType(Me.MemberwiseClone, WordItem)
            Return myCol
        End Function


#Region " IDisposable Support "
        Private disposedValue As Boolean 'To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' The item holds no resources, so the call only sets disposedValue; repeated calls
            ' just set it again.
            If Not Me.disposedValue Then
                If disposing Then
                End If
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
