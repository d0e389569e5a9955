Imports System.Drawing.Text
Imports System.Globalization

''' <summary>Font helpers: default fonts, fonts that exist on this machine, font text and heights.</summary>
Public Module FontUtilities

    ''' <summary>Sans-serif families tried in turn for the default document font.</summary>
    Private ReadOnly m_sansSerifFamilies() As String = {"Arial", "Helvetica", "Liberation Sans", "DejaVu Sans", "Verdana", "Tahoma", "Segoe UI"}

    Private m_installedFamilies As HashSet(Of String)

    Private Function IsFamilyInstalled(ByVal familyName As String) As Boolean
        If String.IsNullOrEmpty(familyName) Then Return False
        If m_installedFamilies Is Nothing Then
            Dim names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Using fonts As New InstalledFontCollection
                For Each family As FontFamily In fonts.Families
                    names.Add(family.Name)
                Next
            End Using
            m_installedFamilies = names
        End If
        Return m_installedFamilies.Contains(familyName)
    End Function

    Private Function SupportsAllStyles(ByVal family As FontFamily) As Boolean
        Return family.IsStyleAvailable(FontStyle.Regular) AndAlso family.IsStyleAvailable(FontStyle.Bold) _
            AndAlso family.IsStyleAvailable(FontStyle.Italic) AndAlso family.IsStyleAvailable(FontStyle.Bold Or FontStyle.Italic)
    End Function

    ''' <summary>
    ''' A sans-serif font of the given size (points) whose family has regular, bold and italic
    ''' faces: the first of the usual families that is installed, else the generic sans-serif.
    ''' </summary>
    Public Function GetFullStyleSansSerifFont(ByVal size As Single) As Font
        For Each name As String In m_sansSerifFamilies
            If IsFamilyInstalled(name) Then
                Dim fullStyle As Boolean
                Using family As New FontFamily(name)
                    fullStyle = SupportsAllStyles(family)
                End Using
                ' The font is made by name: a Font must not hold a FontFamily that is disposed.
                If fullStyle Then Return New Font(name, size, FontStyle.Regular, GraphicsUnit.Point)
            End If
        Next
        Return New Font(FontFamily.GenericSansSerif, size, FontStyle.Regular, GraphicsUnit.Point)
    End Function

    ''' <summary>The program's initial document font at the given size (before any setting exists).</summary>
    Public Function GetInitialDefaultFont(ByVal size As Single) As Font
        Return GetFullStyleSansSerifFont(size)
    End Function

    ''' <summary>A copy of the default document font of the settings.</summary>
    Public Function AcquireDefaultDocumentFont() As Font
        Dim settings As MyApplicationSettings = FormWorkspace.AppSettings
        If settings IsNot Nothing AndAlso settings.DefaultDocumentFont IsNot Nothing Then
            Return CType(settings.DefaultDocumentFont.Clone(), Font)
        End If
        Return GetInitialDefaultFont(12.0F)
    End Function

    ''' <summary>
    ''' The font with the given name, size and style; when the family lacks that style, the
    ''' nearest one it has (regular, bold, italic in turn); when the family is missing, the
    ''' default sans-serif family.
    ''' </summary>
    Public Function GetFontWithSafeStyle(ByVal name As String, ByVal size As Single, ByVal style As FontStyle) As Font
        Dim familyName As String = name
        If Not IsFamilyInstalled(familyName) Then
            Using fallback As Font = GetFullStyleSansSerifFont(size)
                familyName = fallback.FontFamily.Name
            End Using
        End If
        ' The family is only asked which faces it has; the font is made by name, so it does not
        ' hold the family disposed here.
        Dim chosen As FontStyle = style
        Using family As New FontFamily(familyName)
            If Not family.IsStyleAvailable(style) Then
                For Each candidate As FontStyle In New FontStyle() {FontStyle.Regular, FontStyle.Bold, FontStyle.Italic, FontStyle.Bold Or FontStyle.Italic}
                    If family.IsStyleAvailable(candidate) Then
                        chosen = candidate
                        Exit For
                    End If
                Next
            End If
        End Using
        Return New Font(familyName, size, chosen, GraphicsUnit.Point)
    End Function

    ''' <summary>
    ''' A font for the program's own windows: the named one when installed, else the system's
    ''' message box family, at the given size and style.
    ''' </summary>
    Public Function GetSafeInterfaceFont(ByVal name As String, ByVal size As Single, ByVal style As FontStyle) As Font
        If IsFamilyInstalled(name) Then Return GetFontWithSafeStyle(name, size, style)
        Return GetFontWithSafeStyle(SystemFonts.MessageBoxFont.Name, size, style)
    End Function

    ''' <summary>The color of text on the program's windows.</summary>
    Public Function GetTextStyleColor() As Color
        Return SystemColors.ControlText
    End Function

    ''' <summary>The line height of the font in hundredths of an inch, rounded up.</summary>
    Public Function GetFontHeight(ByVal font As Font) As Integer
        If font Is Nothing Then Return 0
        Return CInt(Math.Ceiling(font.GetHeight(100.0F)))
    End Function

    ''' <summary>
    ''' The font described by text of the form "Name, Size, Style" (as the font rows of the
    ''' property grid show it, for example "Arial, 12, Bold, Italic"); Nothing when the text does
    ''' not describe a font. The size is in points.
    ''' </summary>
    Public Function GetFontFromString(ByVal text As String) As Font
        If String.IsNullOrEmpty(text) Then Return Nothing
        Dim parts As New List(Of String)(text.Split(","c))
        For i As Integer = 0 To parts.Count - 1
            parts(i) = parts(i).Trim()
        Next
        If parts.Count < 2 OrElse parts(0).Length = 0 Then Return Nothing
        ' A size written with a decimal comma ("10,5") arrives split in two.
        If parts.Count >= 3 AndAlso parts(2).Length > 0 AndAlso IsAllDigits(parts(2)) AndAlso IsAllDigits(parts(1)) Then
            parts(1) = parts(1) & "." & parts(2)
            parts.RemoveAt(2)
        End If
        Dim size As Single
        If Not Single.TryParse(parts(1), NumberStyles.Float, CultureInfo.InvariantCulture, size) Then
            If Not Single.TryParse(parts(1), NumberStyles.Float, CultureInfo.CurrentCulture, size) Then Return Nothing
        End If
        If size <= 0 OrElse Single.IsNaN(size) OrElse Single.IsInfinity(size) Then Return Nothing
        Dim style As FontStyle = FontStyle.Regular
        For i As Integer = 2 To parts.Count - 1
            If parts(i).Length = 0 Then Continue For
            Dim part As FontStyle
            If [Enum].TryParse(parts(i), True, part) Then
                style = style Or part
            Else
                Return Nothing
            End If
        Next
        Try
            Return GetFontWithSafeStyle(parts(0), size, style)
        Catch ex As ArgumentException
            Return Nothing
        End Try
    End Function

    Private Function IsAllDigits(ByVal text As String) As Boolean
        If text.Length = 0 Then Return False
        For Each c As Char In text
            If Not Char.IsDigit(c) Then Return False
        Next
        Return True
    End Function

End Module
