' Wraps the Windows Forms clipboard. The Contains helpers turn an ExternalException into False,
' and ContainsAnyText combines them. The Get helpers and SetText repeat the same call once after
' that exception.
Imports System.Windows.Forms


Module ClipboardWrapper

    Public Function ContainsAnyText() As Boolean
        ' OrElse stops at the first format found, so Unicode and RTF are probed only when the
        ' plain text check is False.
        If ContainsText() OrElse ContainsUnicode() OrElse ContainsRtf() Then
            ContainsAnyText = True
        Else
            ContainsAnyText = False
        End If
    End Function

    Public Function ContainsText() As Boolean
        Try
            ContainsText = Clipboard.ContainsText(TextDataFormat.Text)
        Catch e As Runtime.InteropServices.ExternalException
            ContainsText = False
        End Try
    End Function

    Public Function ContainsUnicode() As Boolean
        Try
            ContainsUnicode = Clipboard.ContainsText(TextDataFormat.UnicodeText)
        Catch e As Runtime.InteropServices.ExternalException
            ContainsUnicode = False
        End Try
    End Function

    Public Function ContainsRtf() As Boolean
        Try
            ContainsRtf = Clipboard.ContainsText(TextDataFormat.Rtf)
        Catch e As Runtime.InteropServices.ExternalException
            ContainsRtf = False
        End Try
    End Function

    Public Function GetRtf() As String
        Try
            GetRtf = Clipboard.GetText(TextDataFormat.Rtf)
        Catch e As Runtime.InteropServices.ExternalException
            ' An ExternalException from this retry is not caught and reaches the caller.
            GetRtf = Clipboard.GetText(TextDataFormat.Rtf)
        End Try
    End Function

    Public Function GetAnyText() As String
        Try
            GetAnyText = Clipboard.GetText()
        Catch e As Runtime.InteropServices.ExternalException
            GetAnyText = Clipboard.GetText()
        End Try
    End Function

    Public Sub SetText(ByVal text As String)
        ' In Visual Basic a Nothing string also equals String.Empty, so null input also returns
        ' here without touching the clipboard.
        If text = String.Empty Then Exit Sub
        Try
            Clipboard.SetText(text, TextDataFormat.UnicodeText)
        Catch e As Runtime.InteropServices.ExternalException
            Try
                ' A second failure is swallowed, so the clipboard may keep its old content and the
                ' caller gets no sign of it.
                Clipboard.SetText(text, TextDataFormat.UnicodeText)
            Catch ex1 As Runtime.InteropServices.ExternalException
            End Try
        End Try
    End Sub

End Module
