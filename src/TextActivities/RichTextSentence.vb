' Holds a sentence as a list of formatted characters and converts it to and from RTF through a
' hidden WinForms RichTextBox. The RTF string is how the characters are saved: WriteXml first
' rebuilds SentenceRtf from the characters, then writes the properties, and ReadXml reads the
' properties, then rebuilds the characters from SentenceRtf. RefreshFont, RefreshColors and
' MakeAllKey change every character in place. Both conversions create a fresh box each time and
' dispose it, together with the fonts they created, in a Finally block.
Namespace TextActivities
Public Class RichTextSentence
    Implements System.ICloneable
    Implements IWriteRead

#Region "Members"

    Private _characters As New MyCollections.TCollection(Of RichTextCharacter)
#End Region

#Region " Properties"

    Public ReadOnly Property Characters() As MyCollections.TCollection(Of RichTextCharacter)
        Get
            Return _characters
        End Get
    End Property

    ''' <summary>
    ''' Only current right after WriteXml or ReadXml; edits to Characters do not update it until the
    ''' next WriteXml.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property SentenceRtf() As String

    <System.ComponentModel.Browsable(True)> _
    Public Property SentenceString() As String

#End Region

#Region " Methods"
    ''' <summary>
    ''' Refresh ALL fonts to the appropriate Font
    ''' </summary>
    ''' <param name="newFont"></param>
    ''' <remarks></remarks>
    Friend Sub RefreshFont(ByVal newFont As System.Drawing.Font, ByVal allowFontOverride As Boolean, ByVal allowFontSizeOverride As Boolean, ByVal allowFontStyleOverride As Boolean)

        ' Name, size and style are each taken from newFont when their flag is set, otherwise from
        ' the character's own font; with only the size flag set, a 10 pt Verdana Regular character
        ' and a 14 pt Arial Bold newFont give 14 pt Verdana Regular.
        Dim newFontString As String = String.Empty
        Dim newFontSize As Single
        Dim newFontStyle As Drawing.FontStyle

        For intCharacter As Integer = 0 To Me.Characters.Count - 1
            If allowFontOverride Then : newFontString = newFont.Name
            Else : newFontString = Me.Characters(intCharacter).Font.Name
            End If

            If allowFontSizeOverride Then : newFontSize = newFont.Size
            Else : newFontSize = Me.Characters(intCharacter).Font.Size()
            End If

            If allowFontStyleOverride Then : newFontStyle = newFont.Style
            Else : newFontStyle = Me.Characters(intCharacter).Font.Style()
            End If

            ' Every character gets a newly built Font object, even when nothing about its font
            ' changed.
            Me.Characters(intCharacter).Font = New System.Drawing.Font(newFontString, newFontSize, newFontStyle)
        Next
    End Sub

    Public Sub RefreshColors(ByVal color As System.Drawing.Color, ByVal keyColor As System.Drawing.Color)
        ' Every character gets the same Color and KeyColor.
        For Each character As RichTextCharacter In Me.Characters
            character.Color = color
            character.KeyColor = keyColor
        Next
    End Sub

    Public Sub MakeAllKey()
        For Each character As RichTextCharacter In Me.Characters
            character.KeyCharacter = True
        Next
    End Sub

    Public Function AcquireText() As String

        ' Joins each character's Text in order; an empty collection gives an empty string.
        Dim Text As String = String.Empty
        For intCharacter As Integer = 0 To Me.Characters.Count - 1
            Text += Me.Characters(intCharacter).Text
        Next
        Return Text

    End Function


    Public Function ConvertCharactersToRtf() As String

        Dim rtbToRtf As System.Windows.Forms.RichTextBox = Nothing
        Dim rtbFont As System.Drawing.Font = Nothing
        ' Mono's box keeps the fonts it is given, so each one is disposed only after the box.
        Dim boxFonts As New List(Of Drawing.Font)

        Try
            rtbToRtf = New System.Windows.Forms.RichTextBox
            ' Baseline font for the comparison below; characters whose font equals it reuse this
            ' object.
            rtbFont = FontUtilities.GetFullStyleSansSerifFont(12)
            boxFonts.Add(rtbFont)
            ' The loop uses the character index as a box position, so positions match only when
            ' each character's Text is exactly one character long.
            rtbToRtf.Text = Me.AcquireText()

            Dim rtc As RichTextCharacter
            For intCharNum As Integer = 0 To Me.Characters.Count - 1
                Try
                    rtc = Me.Characters(intCharNum)
                    ' Formats to the end (later characters override), so equal characters form one
                    ' run: Mono's RTF reader loses runs of a single character.
                    rtbToRtf.Select(intCharNum, rtbToRtf.TextLength - intCharNum)
                    ' With "abc", where a and b are red and c is blue: step 0 colours positions 0
                    ' to 2 red, step 1 colours 1 to 2 red, and step 2 colours 2 blue, leaving one
                    ' red run "ab" and one blue run "c".
                    rtbToRtf.SelectionColor = rtc.Color
                    rtbToRtf.SelectionCharOffset = rtc.SelectionCharOffset
                    ' A font is cloned only when it differs from the previous one, so neighbouring
                    ' characters with equal fonts share one object; each clone is recorded in
                    ' boxFonts for disposal.
                    If rtbFont.Equals(rtc.Font) = False Then
                        rtbFont = CType(rtc.Font.Clone, Drawing.Font)
                        boxFonts.Add(rtbFont)
                    End If
                    rtbToRtf.SelectionFont = rtbFont
                    ' Underscore is carried in the protected flag, and ConvertRtfToCharacters
                    ' reads it back from the same flag.
                    rtbToRtf.SelectionProtected = rtc.Underscore
                Catch ex As NullReferenceException
                    'Do Nothing...so we ignore the error on the line above.
                End Try
            Next
            ' Rtf is read before the Finally block disposes the box and the fonts.
            Return rtbToRtf.Rtf
        Finally
            If Not rtbToRtf Is Nothing Then
                rtbToRtf.Dispose()
            End If
            For Each boxFont As Drawing.Font In boxFonts
                boxFont.Dispose()
            Next
        End Try
    End Function


    Public Sub ConvertRtfToCharacters(ByVal rtf As String)

        Dim rtbText As System.Windows.Forms.RichTextBox = Nothing
        Dim rtbFont As System.Drawing.Font = Nothing

        Try
            rtbText = New System.Windows.Forms.RichTextBox
            rtbFont = FontUtilities.GetFullStyleSansSerifFont(12)
            Dim rt As New RichText
            ' This assignment comes before Clear, so if the box rejects the RTF string, Characters
            ' is left as it was.
            rtbText.Rtf = rtf
            Dim rtc As RichTextCharacter
            Me.Characters.Clear()
            For intCharNum As Integer = 0 To rtbText.Text.Length - 1
                Try
                    ' Builds one entry per character of the box text, reading its formatting from
                    ' a one-character selection.
                    rtbText.Select(intCharNum, 1)
                    rtc = New RichTextCharacter
                    rtc.Text = rtbText.SelectedText
                    rtc.SelectionCharOffset = rtbText.SelectionCharOffset
                    ' rtbFont holds the last distinct font read; when the font changes, the old
                    ' object is disposed and replaced by a clone of the new one.
                    If rtbFont.Equals(rtbText.SelectionFont) = False Then
                        Dim newFont As Drawing.Font = CType(rtbText.SelectionFont.Clone, Drawing.Font)
                        rtbFont.Dispose()
                        rtbFont = newFont
                    End If
                    ' Each character gets its own clone, so disposing rtbFont, here or in Finally,
                    ' leaves stored fonts usable.
                    rtc.Font = CType(rtbFont.Clone, Drawing.Font)
                    rtc.Color = rtbText.SelectionColor
                    ' Reads back the protected flag that ConvertCharactersToRtf sets from
                    ' Underscore.
                    rtc.Underscore = rtbText.SelectionProtected
                    Me.Characters.Add(rtc)
                    rt.Text += rtc.Text
                Catch ex As NullReferenceException
                    'Do Nothing...so we ignore the error on the line above.
                End Try
            Next
        Finally
            If Not rtbText Is Nothing Then
                rtbText.Dispose()
            End If
            If Not rtbFont Is Nothing Then
                rtbFont.Dispose()
            End If
        End Try
    End Sub

#End Region

#Region " IWriteRead Interface"
    ''' <summary>
    ''' Method to Write class to Xml
    ''' </summary>
    ''' <remarks></remarks>
    Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml
        ' Runs even when the writer is Nothing, so SentenceRtf is refreshed either way.
        Me.SentenceRtf = Me.ConvertCharactersToRtf()
        '------------ Write Properties
        If Not myWriter Is Nothing Then
            myWriter = XmlUtilities.WriteProperties(myWriter, Me, "Sentence")
        End If

        Return myWriter
    End Function

    ''' <summary>
    ''' Method to Read Xml into the class
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
        '--- Read Properties and Children

        If Not myIterator Is Nothing Then
            ' Must come first, so that SentenceRtf holds the value read from XML before it is
            ' turned into characters.
            XmlUtilities.ReadProperties(myIterator, Me)
            ConvertRtfToCharacters(Me.SentenceRtf)
        End If

    End Sub

#End Region

#Region " ICloneable Interface"

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' The member-wise copy would share the character collection, so it is replaced below; the
        ' strings can stay shared because strings are immutable.
        Dim richTextSentence As RichTextSentence = DirectCast(Me.MemberwiseClone(), RichTextSentence)
        '--- Cast properties to correct Type
        richTextSentence._characters = DirectCast(Me.Characters.Clone(), MyCollections.TCollection(Of RichTextCharacter))
        Return richTextSentence
    End Function

#End Region

End Class
End Namespace
