Imports System.Drawing.Drawing2D
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.TextActivities

Namespace Items

    ''' <summary>
    ''' One laid-out line of rich text, drawn character by character at the places
    ''' RichTextUtilities gave them. It holds the characters of the worksheet and those of the
    ''' answer key; the key ones are drawn when the key is drawn. Key characters show only on the
    ''' key, in their key colour. Underscored characters get an answer line below them, overscored
    ''' ones a short answer line above; UpperKeyText is printed above its character on the key. A
    ''' margin line runs along the right end of the line when MarginLineRight is set.
    ''' </summary>
    Public Class RichTextLineItem
        Inherits Item

        Private m_characters As New TCollection(Of RichTextCharacter)
        Private m_keyCharacters As New TCollection(Of RichTextCharacter)

        Public Sub New()
            ItemType = ItemTypeEnumeration.TextLine
            MyAnswerLineColor = Color.Black
            MyAnswerLineWidth = 1
            MyAnswerLineDashStyle = DashStyle.Solid
            MyAnswerLineVisibility = True
        End Sub

#Region " Properties "

        Public Property MyAnswerLineColor() As Color

        Public Property MyAnswerLineWidth() As Integer

        Public Property MyAnswerLineDashStyle() As DashStyle

        Public Property MyAnswerLineVisibility() As Boolean

        Public Property MarginLineRight() As Boolean

        ''' <summary>Length of the margin answer line at the right end of the line.</summary>
        Public Property MarginLineWidth() As Integer

        Public ReadOnly Property Characters() As TCollection(Of RichTextCharacter)
            Get
                Return m_characters
            End Get
        End Property

        Public ReadOnly Property KeyCharacters() As TCollection(Of RichTextCharacter)
            Get
                Return m_keyCharacters
            End Get
        End Property

#End Region

#Region " Characters "

        Public Sub AddCharactersCollection(ByVal characters As TCollection(Of RichTextCharacter))
            If characters Is Nothing Then Return
            For Each character As RichTextCharacter In characters
                m_characters.Add(character)
            Next
        End Sub

        Public Sub AddCharactersKeyCollection(ByVal characters As TCollection(Of RichTextCharacter))
            If characters Is Nothing Then Return
            For Each character As RichTextCharacter In characters
                m_keyCharacters.Add(character)
            Next
        End Sub

#End Region

#Region " Location "

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            Me.Left = left
            Me.Width = columnWidth
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
        End Sub

        ''' <summary>
        ''' The characters are placed relative to the item, so moving the item moves them.
        ''' </summary>
        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left += leftAdjustment
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top += topAdjustment
        End Sub

#End Region

#Region " Clone "

        Public Overrides Function Clone() As Object
            Dim newItem As RichTextLineItem = DirectCast(Me.MemberwiseClone(), RichTextLineItem)
            newItem.m_characters = DirectCast(Me.m_characters.Clone(), TCollection(Of RichTextCharacter))
            newItem.m_keyCharacters = DirectCast(Me.m_keyCharacters.Clone(), TCollection(Of RichTextCharacter))
            Return newItem
        End Function

        Public Overrides Function Edit() As Boolean
            Return False
        End Function

#End Region

#Region " Draw "

        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, _
                                  ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            If graphics Is Nothing Then Throw New ArgumentNullException("graphics")

            ' The key draws its own characters; a line that has only one set draws that one.
            Dim characters As TCollection(Of RichTextCharacter) = m_characters
            If drawKey AndAlso m_keyCharacters.Count > 0 Then characters = m_keyCharacters
            If characters.Count = 0 Then characters = m_keyCharacters

            Dim scaledFonts As New Dictionary(Of Font, Font)
            Dim brushes As New Dictionary(Of Integer, SolidBrush)
            Dim format As StringFormat = RichTextUtilities.TypographicFormat()
            Dim centerFormat As StringFormat = RichTextUtilities.TypographicFormat()
            centerFormat.Alignment = StringAlignment.Center
            Try
                For Each character As RichTextCharacter In characters
                    Dim characterLeft As Integer = Me.Left + character.Left
                    Dim characterTop As Integer = Me.Top + character.Top

                    If character.Font IsNot Nothing Then
                        Dim visibleText As Boolean = character.Text.Trim <> String.Empty AndAlso character.Text <> ChrW(160)
                        If visibleText AndAlso (drawKey OrElse Not character.KeyCharacter) Then
                            Dim textColor As Color = If(character.KeyCharacter, character.KeyColor, character.Color)
                            graphics.DrawString(character.Text, AcquireScaledFont(scaledFonts, character.Font, zoom), AcquireBrush(brushes, textColor), _
                                                characterLeft * zoom - offsetLeft, characterTop * zoom - offsetTop, format)
                        End If

                        ' The decoded letter sits one line above its code letter, over the answer line.
                        If drawKey AndAlso Not String.IsNullOrEmpty(character.UpperKeyText) Then
                            Dim centre As Single = characterLeft + character.GlyphWidth / 2.0F
                            graphics.DrawString(character.UpperKeyText, AcquireScaledFont(scaledFonts, character.Font, zoom), AcquireBrush(brushes, character.KeyColor), _
                                                centre * zoom - offsetLeft, (characterTop - character.Height) * zoom - offsetTop, centerFormat)
                        End If
                    End If

                    If character.Underscore Then
                        Dim y As Integer = characterTop + character.Height - 2
                        DrawAnswerLine(graphics, characterLeft, characterLeft + character.Width, y, offsetLeft, offsetTop, zoom)
                    End If
                    If character.OverScore Then
                        ' Short lines with a gap between them, one per letter.
                        Dim inset As Integer = Math.Max(1, character.GlyphWidth \ 10)
                        DrawAnswerLine(graphics, characterLeft + inset, characterLeft + character.GlyphWidth - inset, characterTop - 3, offsetLeft, offsetTop, zoom)
                    End If
                Next

                If MarginLineRight AndAlso MarginLineWidth > 0 Then
                    DrawAnswerLine(graphics, Me.Left + Me.Width - MarginLineWidth, Me.Left + Me.Width, Me.Top + AcquireBaselineBottom(characters), offsetLeft, offsetTop, zoom)
                End If
            Finally
                For Each scaledFont As Font In scaledFonts.Values
                    scaledFont.Dispose()
                Next
                For Each brush As SolidBrush In brushes.Values
                    brush.Dispose()
                Next
                format.Dispose()
                centerFormat.Dispose()
            End Try
        End Sub

        ''' <summary>
        ''' Bottom of the tallest character cell, where the margin line is drawn.
        ''' </summary>
        Private Function AcquireBaselineBottom(ByVal characters As TCollection(Of RichTextCharacter)) As Integer
            Dim bottom As Integer
            For Each character As RichTextCharacter In characters
                bottom = Math.Max(bottom, character.Top + character.Height - 2)
            Next
            If bottom = 0 Then bottom = Me.Height - 2
            Return bottom
        End Function

        Private Sub DrawAnswerLine(ByVal graphics As Graphics, ByVal x1 As Integer, ByVal x2 As Integer, ByVal y As Integer, _
                                   ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single)
            If Not MyAnswerLineVisibility OrElse x2 <= x1 Then Return
            Dim line As New XLine(MyAnswerLineColor)
            line.Visible = True
            line.Width = MyAnswerLineWidth
            line.DashStyle = MyAnswerLineDashStyle
            line.X1 = x1
            line.X2 = x2
            line.Y1 = y
            line.Y2 = y
            line.Draw(graphics, offsetLeft, offsetTop, zoom)
        End Sub

        ''' <summary>
        ''' The point size scales with zoom, as for the other text items.
        ''' </summary>
        Private Shared Function AcquireScaledFont(ByVal scaledFonts As Dictionary(Of Font, Font), ByVal font As Font, ByVal zoom As Single) As Font
            Dim scaledFont As Font = Nothing
            If Not scaledFonts.TryGetValue(font, scaledFont) Then
                scaledFont = New Font(font.FontFamily, font.Size * zoom, font.Style)
                scaledFonts.Add(font, scaledFont)
            End If
            Return scaledFont
        End Function

        Private Shared Function AcquireBrush(ByVal brushes As Dictionary(Of Integer, SolidBrush), ByVal color As Color) As SolidBrush
            Dim brush As SolidBrush = Nothing
            If Not brushes.TryGetValue(color.ToArgb, brush) Then
                brush = New SolidBrush(color)
                brushes.Add(color.ToArgb, brush)
            End If
            Return brush
        End Function

#End Region

    End Class

End Namespace
