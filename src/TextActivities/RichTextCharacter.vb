Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath

Namespace TextActivities
    ''' <summary>
    ''' One character of a rich text with its own font, colour and marks. Key characters are drawn
    ''' only on the answer key, in KeyColor. Underscore draws an answer line under the character and
    ''' OverScore one above it; UpperKeyText is printed above the character on the answer key.
    ''' Left, Top and Width are layout values within the line, set by RichTextUtilities; they are
    ''' not saved.
    ''' </summary>
    Public Class RichTextCharacter
        Implements ICloneable, IWriteRead

        Public Sub New()
            Text = String.Empty
            UpperKeyText = String.Empty
            Color = System.Drawing.Color.Black
            KeyColor = System.Drawing.Color.Red
        End Sub

        Public Property Text() As String

        ''' <summary>
        ''' Text as character codes ("32" for a space), the form in which it is saved: the XML
        ''' reader drops element text that is only white space, such as a space or a line break.
        ''' </summary>
        <Browsable(True)> Public Property TextCodes() As String
            Get
                Dim codes As New List(Of String)
                For Each c As Char In If(Text, String.Empty)
                    codes.Add(AscW(c).ToString(Globalization.CultureInfo.InvariantCulture))
                Next
                Return String.Join(",", codes.ToArray)
            End Get
            Set(ByVal value As String)
                Dim newText As New System.Text.StringBuilder
                For Each code As String In If(value, String.Empty).Split(","c)
                    Dim number As Integer
                    If Integer.TryParse(code.Trim, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, number) Then newText.Append(ChrW(number))
                Next
                Text = newText.ToString
            End Set
        End Property

        <Browsable(True)> Public Property Font() As Font

        <Browsable(True)> Public Property Color() As Color

        <Browsable(True)> Public Property KeyColor() As Color

        <Browsable(True)> Public Property KeyCharacter() As Boolean

        ''' <summary>
        ''' Raise (positive) or lower (negative) of the character in points, as in
        ''' RichTextBox.SelectionCharOffset.
        ''' </summary>
        <Browsable(True)> Public Property SelectionCharOffset() As Integer

        <Browsable(True)> Public Property Underscore() As Boolean

        <Browsable(True)> Public Property OverScore() As Boolean

        <Browsable(True)> Public Property UpperKeyText() As String

        ''' <summary>
        ''' Position of the character in the text it was taken from (0-based).
        ''' </summary>
        <Browsable(True)> Public Property Index() As Integer

        ''' <summary>Distance from the left of the line, in 100ths of an inch.</summary>
        Public Property Left() As Integer

        ''' <summary>Distance from the top of the line to the top of the character cell.</summary>
        Public Property Top() As Integer

        ''' <summary>Advance of the character, kerning included.</summary>
        Public Property Width() As Integer

        ''' <summary>Width of the glyph alone, without kerning.</summary>
        Public Property GlyphWidth() As Integer

        ''' <summary>Height of the character cell (the font's line height).</summary>
        Public Property Height() As Integer

#Region " IWriteRead "
        Public Function WriteXml(ByVal myWriter As XmlTextWriter) As XmlTextWriter Implements IWriteRead.WriteXml
            If myWriter IsNot Nothing Then myWriter = XmlUtilities.WriteProperties(myWriter, Me, "Character")
            Return myWriter
        End Function

        Public Sub ReadXml(ByVal myIterator As XPathNodeIterator) Implements IWriteRead.ReadXml
            If myIterator IsNot Nothing Then XmlUtilities.ReadProperties(myIterator, Me)
        End Sub
#End Region

        ''' <summary>
        ''' The font is shared with the copy; fonts are replaced, never changed in place.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return DirectCast(Me.MemberwiseClone(), RichTextCharacter)
        End Function

    End Class
End Namespace
