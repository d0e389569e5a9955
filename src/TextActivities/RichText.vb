Imports ZallaLor.VocabularyWF5.MyCollections

Namespace TextActivities
    ''' <summary>
    ''' A formatted text as a list of characters, each with its own font and colour, as made by
    ''' RichTextUtilities.ProcessText from RTF. Text holds the plain text.
    ''' </summary>
    Public Class RichText
        Implements ICloneable

        Private _characters As New TCollection(Of RichTextCharacter)

        Public Sub New()
            Text = String.Empty
        End Sub

        Public ReadOnly Property Characters() As TCollection(Of RichTextCharacter)
            Get
                Return _characters
            End Get
        End Property

        Public Property Text() As String

        ''' <summary>
        ''' Gives every character the text colour and the key colour.
        ''' </summary>
        Public Sub ApplyColorChange(ByVal color As Color, ByVal keyColor As Color)
            For Each character As RichTextCharacter In Characters
                character.Color = color
                character.KeyColor = keyColor
            Next
        End Sub

        ''' <summary>
        ''' Gives every character the text colour; key colours are kept.
        ''' </summary>
        Public Sub ApplyColorChange(ByVal color As Color)
            For Each character As RichTextCharacter In Characters
                character.Color = color
            Next
        End Sub

        ''' <summary>
        ''' Each flag takes that part (name, size, style) from newFont; otherwise the character keeps
        ''' its own. A Nothing font changes nothing.
        ''' </summary>
        Public Sub ApplyFontChange(ByVal newFont As Font, ByVal allowFontOverride As Boolean, ByVal allowFontSizeOverride As Boolean, ByVal allowFontStyleOverride As Boolean)
            If newFont Is Nothing Then Return
            If Not (allowFontOverride OrElse allowFontSizeOverride OrElse allowFontStyleOverride) Then Return

            ' Characters of one run share a font, so each distinct result is made only once.
            Dim madeFonts As New Dictionary(Of String, Font)
            For Each character As RichTextCharacter In Characters
                Dim oldFont As Font = character.Font
                If oldFont Is Nothing Then oldFont = newFont
                Dim fontName As String = If(allowFontOverride, newFont.Name, oldFont.Name)
                Dim fontSize As Single = If(allowFontSizeOverride, newFont.Size, oldFont.Size)
                Dim fontStyle As FontStyle = If(allowFontStyleOverride, newFont.Style, oldFont.Style)
                Dim key As String = fontName & "|" & fontSize.ToString(Globalization.CultureInfo.InvariantCulture) & "|" & CInt(fontStyle).ToString(Globalization.CultureInfo.InvariantCulture)
                Dim madeFont As Font = Nothing
                If Not madeFonts.TryGetValue(key, madeFont) Then
                    madeFont = New Font(fontName, fontSize, fontStyle)
                    madeFonts.Add(key, madeFont)
                End If
                character.Font = madeFont
            Next
        End Sub

        ''' <summary>
        ''' The copy gets copies of the characters, so marking or recolouring one text leaves the
        ''' other alone.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim newRichText As RichText = DirectCast(Me.MemberwiseClone(), RichText)
            newRichText._characters = New TCollection(Of RichTextCharacter)
            For Each character As RichTextCharacter In Me.Characters
                newRichText._characters.Add(DirectCast(character.Clone(), RichTextCharacter))
            Next
            Return newRichText
        End Function

    End Class
End Namespace
