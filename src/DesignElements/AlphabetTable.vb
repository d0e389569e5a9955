Imports ZallaLor.VocabularyWF5.Items

Namespace DesignElements
    ''' <summary>
    ''' The letters of the alphabet (or of the language script) set in the options, each shown as
    ''' its capital and small letter, in equal cells that wrap over as many rows as the width needs.
    ''' </summary>
    Public Class AlphabetTable
        Inherits Item

        ''' <summary>Space around the letters of one cell.</summary>
        Private Const CellPadding As Integer = 6

        Private m_letters As New List(Of String)
        Private m_font As Font
        Private m_color As Color = Color.Black
        Private m_cellWidth As Integer
        Private m_cellHeight As Integer
        Private m_columns As Integer = 1

        Public Sub New()
            ItemType = ItemTypeEnumeration.Text
        End Sub

        ''' <summary>
        ''' Makes the cells for the chosen letters, as many per row as fit in width, and sets the
        ''' item's width and height.
        ''' </summary>
        Public Sub Build(ByVal font As Font, ByVal color As Color, ByVal width As Integer, ByVal script As AlphabetScriptEnumeration)
            m_font = font
            m_color = color
            m_letters.Clear()

            Dim letters As String = FormWorkspace.AppSettings.Alphabet
            If script = AlphabetScriptEnumeration.Script Then
                Dim langScript As String = FormWorkspace.AppSettings.LangScript
                If langScript IsNot Nothing AndAlso langScript.Trim <> String.Empty Then letters = langScript
            End If
            ' Each letter once, as capital and small letter ("Aa"); a script may list both cases.
            For Each letter As Char In letters
                If Char.IsWhiteSpace(letter) Then Continue For
                Dim upper As String = Char.ToUpper(letter, Globalization.CultureInfo.CurrentCulture).ToString
                Dim lower As String = Char.ToLower(letter, Globalization.CultureInfo.CurrentCulture).ToString
                Dim pair As String = If(upper = lower, upper, upper & lower)
                If Not m_letters.Contains(pair) Then m_letters.Add(pair)
            Next

            Dim widest As Integer = 1
            If m_font IsNot Nothing Then
                For Each pair As String In m_letters
                    widest = Math.Max(widest, Utilities.GetStringWidth(pair, m_font))
                Next
                m_cellHeight = FontUtilities.GetFontHeight(m_font) + CellPadding
            Else
                m_cellHeight = CellPadding
            End If
            m_cellWidth = widest + CellPadding * 2

            If width < m_cellWidth Then width = m_cellWidth
            m_columns = Math.Max(1, Math.Min(m_letters.Count, width \ m_cellWidth))
            ' The cells share the width evenly.
            m_cellWidth = width \ m_columns
            Dim rows As Integer = If(m_letters.Count = 0, 0, (m_letters.Count + m_columns - 1) \ m_columns)

            Me.Width = width
            Me.Height = rows * m_cellHeight
        End Sub

        Public Overrides Function CalculateHeight() As Integer
            Return Height
        End Function

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            Me.Left = left
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            Me.Top = top
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            Me.Left += leftAdjustment
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            Me.Top += topAdjustment
        End Sub

        Public Overrides Function Edit() As Boolean
            Return False
        End Function

        Public Overrides Function Clone() As Object
            Dim copy As AlphabetTable = DirectCast(MemberwiseClone(), AlphabetTable)
            copy.m_letters = New List(Of String)(m_letters)
            Return copy
        End Function

        ''' <summary>
        ''' Draws each pair centred in its cell. Coordinates are scaled by zoom before the offsets
        ''' are taken off, as for the other items.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal graphics As Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, _
                                  ByVal myStringFormat As StringFormat, ByVal drawKey As Boolean)
            If m_font Is Nothing OrElse m_letters.Count = 0 Then Return
            Using scaledFont As New Font(m_font.Name, m_font.Size * zoom, m_font.Style)
                Using brush As New SolidBrush(m_color)
                    Using format As New StringFormat(myStringFormat)
                        format.Alignment = StringAlignment.Center
                        format.LineAlignment = StringAlignment.Center
                        For i As Integer = 0 To m_letters.Count - 1
                            Dim cellLeft As Integer = Left + (i Mod m_columns) * m_cellWidth
                            Dim cellTop As Integer = Top + (i \ m_columns) * m_cellHeight
                            Dim cell As New RectangleF(cellLeft * zoom - offsetLeft, cellTop * zoom - offsetTop, m_cellWidth * zoom, m_cellHeight * zoom)
                            graphics.DrawString(m_letters(i), scaledFont, brush, cell, format)
                        Next
                    End Using
                End Using
            End Using
        End Sub

    End Class
End Namespace
