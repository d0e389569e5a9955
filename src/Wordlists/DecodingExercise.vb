Imports System.ComponentModel
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items

Namespace Wordlists

    ''' <summary>
    ''' One word of the Decoding activity: the coded word, followed by an answer line on which the
    ''' decoded word is written. The word on the line shows only on the key. MissingLettersExercise
    ''' lays out and draws its masked words the same way.
    ''' </summary>
    Public Class DecodingExercise
        Inherits AnswerLineExercise

#Region " Class Members "

        Private m_valueSet As New DecodingValueSet

#End Region

#Region " Constructor "

        ''' <summary>
        ''' The value set is kept by reference, as the other exercises keep theirs.
        ''' </summary>
        Public Sub New(ByVal valueSet As DecodingValueSet)
            m_valueSet = valueSet
        End Sub

        ''' <summary>
        ''' The value set this exercise shows (its own copy after Clone).
        ''' </summary>
        Protected ReadOnly Property ValueSet() As DecodingValueSet
            Get
                Return m_valueSet
            End Get
        End Property

#End Region

#Region " Refresh Structure Format "

        ''' <summary>
        ''' The coded word takes textCase and the answer takes keyCase.
        ''' </summary>
        Public Overloads Sub RefreshStructureFormat(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal answerLineColor As Color, ByVal answerLineWidth As Integer, ByVal answerLineVisibility As Boolean, ByVal textCase As TextCaseExtendedEnumeration, ByVal keyCase As TextCaseExtendedEnumeration, ByVal answerLineDashStyle As Drawing2D.DashStyle)
            RefreshStructureFormat(StringUtilities.ChangeTextCase(m_valueSet.ModifiedWord, textCase), StringUtilities.ChangeTextCase(m_valueSet.Word, keyCase), font, color, keyColor, answerLineColor, answerLineWidth, answerLineVisibility, answerLineDashStyle)
        End Sub

#End Region

#Region " Solution and Clue "

        Public Overrides Function AcquireFormattedSolution() As String
            Return m_valueSet.Word
        End Function

        Public Overrides Function AcquireClue() As String
            Return m_valueSet.Clue
        End Function

#End Region

#Region " Clone "

        Public Overrides Function Clone() As Object
            Dim myExercise As DecodingExercise = CType(MyBase.Clone, DecodingExercise)
            myExercise.m_valueSet = CType(m_valueSet.Clone, DecodingValueSet)
            Return myExercise
        End Function

#End Region

    End Class

    ''' <summary>
    ''' One coded word: the answer (Word), the word in code (ModifiedWord) and the clue. Written to
    ''' XML under "ValueSet".
    ''' </summary>
    Public Class DecodingValueSet
        Implements ICloneable, IWriteRead

        <Browsable(True)> _
        Public Property Word As String = String.Empty
        <Browsable(True)> _
        Public Property ModifiedWord As String = String.Empty
        <Browsable(True)> _
        Public Property Clue As String = String.Empty

#Region " IWriteRead Members "

        Public Function WriteXml(ByVal myWriter As Xml.XmlTextWriter) As Xml.XmlTextWriter Implements IWriteRead.WriteXml
            If myWriter IsNot Nothing Then
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            End If
            Return myWriter
        End Function

        Public Sub ReadXml(ByVal myIterator As Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
            If myIterator IsNot Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me)
            End If
        End Sub

#End Region

        ''' <summary>
        ''' Every member is a string (or, in MissingLettersValueSet, an integer), so a shallow copy
        ''' is enough; the copy keeps the type of the value set it copies.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return CType(Me.MemberwiseClone, DecodingValueSet)
        End Function

    End Class

End Namespace
