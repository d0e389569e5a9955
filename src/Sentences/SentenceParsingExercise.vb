' Lays out and draws a sentence-parsing exercise as three keyed labels: the parsed sentence, the
' key sentence and the parsed words, with texts taken from a SentenceParsingValueSet.
' CreateStructure must run first, because every other member looks the labels up by key.
' RefreshStructureFormat then fills texts, fonts and colors, and the dimension and location calls
' size and place the labels. The parsed-sentence and key labels share one position, and Draw picks
' one of them by drawKey. The words label sits below them and counts only when parsing display is
' on. ParsedSentenceItem is a separate serializable record of one sentence with up to eight
' removal strings.
Option Explicit On
Option Strict On
Imports System.Xml


Namespace Sentences
Public Class SentenceParsingExercise
    Inherits Items.ActivityItem

    Private m_labels As New Components.XLabelCollection
    Private m_valueSet As New SentenceParsingValueSet
    ''' <summary>
    ''' Decides whether the words label adds to the height and is drawn; RefreshStructureFormat sets
    ''' it from its showRemovals argument.
    ''' </summary>
    Private m_showSentenceParsing As Boolean = True

    Protected Sub New()
    End Sub

    Public Sub New(ByVal valueSet As SentenceParsingValueSet)
        m_valueSet = valueSet
    End Sub

    Public Overrides Sub CreateStructure()
        ' Clearing lets a repeated call start again from exactly three labels rather than adding
        ' more.
        m_labels.Clear() 'discard previous label structure
        Dim oParsedSentence As Components.XLabel = Nothing
        Dim oSentence As Components.XLabel = Nothing
        Dim oWords As Components.XLabel = Nothing
        Try
            'labels
            oParsedSentence = New Components.XLabel()
            oParsedSentence.Alignment = StringAlignment.Near
            ' These key strings are the ones every other member uses to find the labels, so they
            ' must match exactly.
            m_labels.Add(oParsedSentence, "parsedSentence")
            oSentence = New Components.XLabel()
            oSentence.Alignment = StringAlignment.Near
            m_labels.Add(oSentence, "sentence")
            oWords = New Components.XLabel()
            oWords.Alignment = StringAlignment.Near
            m_labels.Add(oWords, "words")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Requires CreateStructure to have run. Copies the three texts from the value set, then gives
    ''' every label one font and measures it. A Nothing font falls back to a 12-point sans-serif
    ''' font. Colors are applied last: the key label gets keyColor and the other two the normal
    ''' color.
    ''' </summary>
    Public Sub RefreshStructureFormat(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal showRemovals As Boolean)
        'initialize values
        m_showSentenceParsing = showRemovals
        If font Is Nothing Then font = FontUtilities.GetFullStyleSansSerifFont(12.0F)
        Me.Color = color
        m_labels("parsedSentence").Text = m_valueSet.ParsedSentence
        m_labels("sentence").Text = m_valueSet.SentenceKey
        m_labels("words").Text = m_valueSet.ParsedItems
        For Each o As Components.XLabel In m_labels
            o.Font = font
            o.CalculateDimensions()
        Next
        m_labels("parsedSentence").Color = color
        m_labels("sentence").Color = keyColor
        m_labels("words").Color = color
    End Sub

    Public Overrides Sub CalculateDimensions()
        Call CalculateInnerWidth()
        Call CalculateInnerHeight()
    End Sub

    ''' <summary>
    ''' Fits every label to the width left after the numbering area, and each label recomputes its
    ''' height for that width. For example, newWidth 400 with a 30-pixel numbering area gives labels
    ''' 370 wide, InnerWidth 370 and OuterWidth 400.
    ''' </summary>
    Public Overrides Sub RecalculateDimensions(ByVal newWidth As Integer)
        m_labels("parsedSentence").Width = newWidth - Me.ExerciseNumberingAreaWidth
        m_labels("parsedSentence").CalculateHeight()
        m_labels("sentence").Width = newWidth - Me.ExerciseNumberingAreaWidth
        m_labels("sentence").CalculateHeight()
        m_labels("words").Width = newWidth - Me.ExerciseNumberingAreaWidth
        m_labels("words").CalculateHeight()
        Call CalculateInnerWidth()
        Call CalculateInnerHeight()
    End Sub

    Private Sub CalculateInnerWidth()
        Dim totalWidth As Integer
        ' Only the parsed-sentence label sets the width; the key and words labels are not
        ' consulted.
        totalWidth += m_labels("parsedSentence").Width
        Me.InnerWidth = totalWidth
        Me.OuterWidth = totalWidth + Me.ExerciseNumberingAreaWidth
    End Sub

    Private Sub CalculateInnerHeight()
        If m_showSentenceParsing Then
            ' Parsed height plus words height plus half the words height as a gap, matching the
            ' words top set in SetLocationTop. For example, heights 20 and 16 give 20 + 16 + 8 =
            ' 44. The key label isn't counted because it takes the parsed sentence's place.
            Me.InnerHeight = m_labels("parsedSentence").Height + m_labels("words").Height + m_labels("words").Height \ 2
        Else
            Me.InnerHeight = m_labels("parsedSentence").Height
        End If
    End Sub

    Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
        MyBase.SetLocationLeft(left, columnWidth)
        Dim labelLeft As Integer = left + Me.ExerciseNumberingAreaWidth
        m_labels("parsedSentence").Left = labelLeft
        m_labels("sentence").Left = labelLeft
        m_labels("words").Left = labelLeft
    End Sub

    Public Overrides Sub SetLocationTop(ByVal top As Integer)
        MyBase.SetLocationTop(top)
        m_labels("parsedSentence").Top = top
        ' The key label shares the parsed-sentence top because Draw shows only one of the two.
        m_labels("sentence").Top = top
        ' Places the words label below the parsed sentence after a gap of half its own height; top
        ' 100 with heights 20 and 16 gives 100 + 20 + 8 = 128.
        m_labels("words").Top = top + m_labels("parsedSentence").Height + m_labels("words").Height \ 2
    End Sub

    Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As System.Drawing.Color)
        m_labels("sentence").Color = keyColor
    End Sub

    Public Overrides Sub ApplyFontColorChange(ByVal newColor As Color)
        For Each oLabel As Components.XLabel In m_labels
            If oLabel.Key = "sentence" Then
                'do not change the color; leave it at the key color 
            Else
                oLabel.Color = newColor
            End If
        Next
    End Sub

    Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
        'adjusts all labels by the number of pixels
        MyBase.AdjustLocationLeft(leftAdjustment)
        For Each o As Components.XLabel In m_labels
            o.Left += leftAdjustment
        Next
    End Sub

    Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
        'adjusts all labels by the number of pixels
        MyBase.AdjustLocationTop(topAdjustment)
        For Each o As Components.XLabel In m_labels
            o.Top += topAdjustment
        Next
    End Sub

    Public Overrides Function Clone() As Object
        ' MemberwiseClone copies references, so the value set, the label collection and the
        ' exercise number are each replaced by their own Clone result. Without this, the copy
        ' would share them with the original.
        Dim clonedObject As SentenceParsingExercise = CType(Me.MemberwiseClone(), SentenceParsingExercise)
        clonedObject.m_valueSet = CType(m_valueSet.Clone(), SentenceParsingValueSet)
        clonedObject.m_labels = CType(m_labels.Clone, Components.XLabelCollection)
        clonedObject.ExerciseNumber = CType(Me.ExerciseNumber.Clone(), Components.XLabel)
        Return clonedObject
    End Function

    ''' <summary>
    ''' Both sentence labels occupy the same spot, so drawKey decides which one appears.
    ''' </summary>
    Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As System.Drawing.StringFormat, ByVal drawKey As Boolean)
        Me.ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        If drawKey Then
            m_labels("sentence").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        Else
            m_labels("parsedSentence").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        End If
        If m_showSentenceParsing Then
            m_labels("words").Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        End If
    End Sub

End Class

''' <summary>
''' Record of one sentence, its key, parsed form and RTF text, with up to eight removal strings and
''' a RemovalCount that nothing here checks against them.
''' </summary>
Public Class ParsedSentenceItem
    Implements IWriteRead
    Implements ICloneable

    ''' <summary>
    ''' Every string starts empty rather than Nothing; IsActive and RemovalCount keep their defaults
    ''' of False and 0.
    ''' </summary>
    Public Sub New()
        Me.Sentence = String.Empty
        Me.SentenceKey = String.Empty
        Me.ParsedSentence = String.Empty
        Me.SentenceRtf = String.Empty
        Me.Removal1 = String.Empty
        Me.Removal2 = String.Empty
        Me.Removal3 = String.Empty
        Me.Removal4 = String.Empty
        Me.Removal5 = String.Empty
        Me.Removal6 = String.Empty
        Me.Removal7 = String.Empty
        Me.Removal8 = String.Empty
    End Sub

    <System.ComponentModel.Browsable(True)> Public Property IsActive() As Boolean
    <System.ComponentModel.Browsable(True)> Public Property Sentence() As String
    <System.ComponentModel.Browsable(True)> Public Property SentenceKey() As String
    <System.ComponentModel.Browsable(True)> Public Property ParsedSentence() As String
    <System.ComponentModel.Browsable(True)> Public Property SentenceRtf() As String
    <System.ComponentModel.Browsable(True)> Public Property RemovalCount() As Integer
    <System.ComponentModel.Browsable(True)> Public Property Removal1() As String
    <System.ComponentModel.Browsable(True)> Public Property Removal2() As String
    <System.ComponentModel.Browsable(True)> Public Property Removal3() As String
    <System.ComponentModel.Browsable(True)> Public Property Removal4() As String
    <System.ComponentModel.Browsable(True)> Public Property Removal5() As String
    <System.ComponentModel.Browsable(True)> Public Property Removal6() As String
    <System.ComponentModel.Browsable(True)> Public Property Removal7() As String
    <System.ComponentModel.Browsable(True)> Public Property Removal8() As String

    ''' <summary>
    ''' Writes all properties through XmlUtilities under the name ParsedSentenceItem; a Nothing
    ''' writer is returned as is without writing.
    ''' </summary>
    Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml
        If Not myWriter Is Nothing Then
            myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ParsedSentenceItem")
        End If
        Return myWriter
    End Function

    Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
        If Not myIterator Is Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me)
        End If
    End Sub

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' A shallow copy is enough because every property is a String, Integer or Boolean, and
        ' strings are immutable.
        Dim item As ParsedSentenceItem = CType(Me.MemberwiseClone, ParsedSentenceItem)
        Return item
    End Function

End Class
End Namespace
