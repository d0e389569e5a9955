''' <summary>
''' Turns an exception into a readable report and shows it in a modal FormExceptions dialog. Handle
''' gathers the version and edition, product name, date, OS, culture and decimal separator, and
''' strips Windows folder paths out of the stack trace. It then appends one block per nested inner
''' exception, built by GetInnerException, which runs each inner trace through CleanStack. Both
''' trace loops use the same cutting steps and fall back to the raw trace when a substring index is
''' out of range. Nesting is reported to ten levels, and each trace loop stops after 100 passes.
''' </summary>
Public Module Exceptions

    Public Sub Handle(ByVal ex As Exception)

        ' Nothing returns at once, so no dialog is shown.
        If ex Is Nothing Then Return

        'Main
        Dim appName As String = String.Format(System.Globalization.CultureInfo.CurrentCulture, "v.{0}.{1}.{2}.{3}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
        ' Select Case True takes the first flag that is set, so if several edition flags are true
        ' only the earliest in this order is named; with none set, the version string, e.g.
        ' "v.1.2.3.4", gets no suffix.
        Select Case True
            Case MyGlobalVariables.Evaluation
                appName &= " (Evaluation)"
            Case MyGlobalVariables.Professional
                appName &= " (Professional)"
            Case MyGlobalVariables.Basic
                appName &= " (Basic)"
            Case MyGlobalVariables.Starter
                appName &= " (Starter)"
            Case MyGlobalVariables.WordSearch
                appName &= " (Word Search)"
        End Select

        'Main
        Dim prodName As String = My.Application.Info.ProductName
        Dim entryDate As String = DateTime.Today.ToLongDateString

        'System Info
        Dim mysysinfoOs As String = String.Empty
        Dim mysysinfoOsV As String = String.Empty
        ' The marker text keeps the report going if the OS query throws an access violation.
        Try
            mysysinfoOs = My.Computer.Info.OSFullName
            mysysinfoOsV = My.Computer.Info.OSVersion
        Catch ex1 As AccessViolationException
            mysysinfoOs = "AccessViolationException"
            mysysinfoOsV = "AccessViolationException"
        End Try
        Dim mysysinfoLang As String = System.Globalization.CultureInfo.CurrentCulture.EnglishName
        Dim mysysinfoLoc As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

        'Clean Stack
        Dim stack As String = String.Empty
        Try
            stack = ex.StackTrace
        Catch ex1 As AccessViolationException
            stack = "AccessViolationException"
        End Try

        Dim cleanStack As New Text.StringBuilder
        Dim a As Integer
        Dim b As Integer
        Dim counter As Integer
        ' In VB a Nothing string compares equal to String.Empty, so a null or empty trace skips
        ' the loop and leaves STACK blank.
        If Not stack = String.Empty Then
            Try
                ' The loop ends when no backslash remains or one sits at index 0, which can happen
                ' right after a cut.
                Do
                    a = stack.IndexOf("\", StringComparison.OrdinalIgnoreCase)
                    If Not (a = -1) Then
                        cleanStack.Append(stack.Substring(0, a - 2))
                        stack = stack.Substring(a, stack.Length - (a))
                    End If
                    b = stack.IndexOf(":", StringComparison.OrdinalIgnoreCase)
                    ' The path is cut up to its colon only where one was found; a trace without
                    ' backslash paths (as Mono writes it) is kept whole.
                    If Not (a = -1 OrElse b = -1) Then
                        stack = stack.Substring(b, stack.Length - b)
                    End If
                    ' Text is appended here only once no further paths remain; otherwise the next
                    ' pass appends the piece before the next path.
                    If stack.IndexOfAny("\") = -1 Then
                        cleanStack.Append(stack)
                    End If
                    counter += 1
                    ' Bounds the loop at 100 passes however many paths the trace holds.
                    If counter = 100 Then
                        Exit Do
                    End If
                Loop Until stack.IndexOfAny("\") <= 0
            Catch ex1 As ArgumentNullException
                cleanStack.Length = 0 'Clear
                cleanStack.Append(ex.StackTrace)
            Catch ex1 As ArgumentOutOfRangeException
                ' A backslash at index 0 or 1 makes a - 2 negative and Substring throws; the
                ' partial result is then replaced by the raw trace.
                cleanStack.Length = 0 'Clear
                cleanStack.Append(ex.StackTrace)
            End Try
        End If

        'Final Body String
        Dim lineOne As String = String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}: {1}", ex.GetType, ex.Message) '<<New line

        ' Each field sits on its own CRLF line, and the trailing blank line separates the body
        ' from any inner exception blocks.
        Dim body As String = ("EXCEPTION: " & ex.[GetType]().ToString() & ": " & vbCrLf & "DESCRIPTION: " & ex.Message & vbCrLf & "APPLICATION: " & " " & prodName & " " & appName & vbCrLf & "DATE: " & " " & entryDate & vbCrLf & "OPERATING SYSTEM: " & " " & mysysinfoOs & vbCrLf & "VERSION: " & " " & mysysinfoOsV & vbCrLf & "REGION: " & " " & mysysinfoLang & vbCrLf & "DECIMAL SEPARATOR: " & " " & mysysinfoLoc & vbCrLf & "SOURCE: " & " " & ex.Source & vbCrLf & "STACK: " & cleanStack.ToString & vbCrLf & vbCrLf)
        Dim iStr As String = String.Empty
        If ex.InnerException IsNot Nothing Then
            iStr = GetInnerException(ex)
        End If
        If Not iStr = String.Empty Then
            body &= iStr
        End If

        ' Create the dialog:
        Using errorForm As New FormExceptions
            ' lineOne becomes the dialog title, while body carries the full report.
            errorForm.ErrorApp = "Vocabulary Worksheet Factory " & appName
            errorForm.ErrorTitle = lineOne
            errorForm.ErrorReport = body
            ' ShowDialog blocks until the user closes the form, and Using disposes it afterwards.
            errorForm.ShowDialog()
        End Using

    End Sub

    Private Function GetInnerException(ByVal ex As System.Exception) As String
        Dim stackInner As String = String.Empty
        ' Only an access violation while reading the first inner trace aborts the inner section;
        ' the chain walk below reads each trace through CleanStack.
        Try
            If ex.InnerException IsNot Nothing Then
                stackInner = ex.InnerException.StackTrace
            Else
                Return String.Empty
            End If
        Catch ex2 As AccessViolationException
            Return String.Empty
        End Try

        'Handle Nested Inner Exceptions
        Dim inException As Exception = ex.InnerException
        Dim counterInner As Integer
        Dim outerMessage As String = String.Empty
        ' Numbering starts at 1 for the direct inner exception and rises with depth.
        While Not (inException Is Nothing)
            counterInner += 1
            outerMessage &= String.Format(System.Globalization.CultureInfo.InvariantCulture, "INNER EXCEPTION {0}: {1}{2}", CStr(counterInner), inException.GetType(), vbCrLf)
            outerMessage &= String.Format(System.Globalization.CultureInfo.InvariantCulture, "INNER EXCEPTION MESSAGE: {0}{1}", inException.Message, vbCrLf)
            outerMessage &= String.Format(System.Globalization.CultureInfo.InvariantCulture, "INNER EXCEPTION SOURCE: {0}{1}", inException.Source, vbCrLf)
            outerMessage &= String.Format(System.Globalization.CultureInfo.InvariantCulture, "INNER EXCEPTION STACK: {0}{1}{1}", CleanStack(inException), vbCrLf)
            inException = inException.InnerException
            ' Stops after ten levels even if the chain is deeper.
            If counterInner = 10 Then
                Exit While
            End If
        End While

        Return outerMessage

    End Function

    ''' <summary>
    ''' The stack of one inner exception with the Windows paths of its frames taken out.
    ''' </summary>
    Private Function CleanStack(ByVal inner As Exception) As String
        Dim stackInner As String = String.Empty
        Try
            stackInner = inner.StackTrace
        Catch ex1 As AccessViolationException
            ' This marker is returned in place of a trace, matching the one Handle uses.
            Return "AccessViolationException"
        End Try

        Dim cleanInnerStack As New Text.StringBuilder
        Dim a As Integer
        Dim b As Integer
        Dim counter As Integer
        If Not stackInner = String.Empty Then
            Try
                ' Same cutting steps as the loop in Handle, applied to one inner trace.
                Do
                    a = stackInner.IndexOf("\", StringComparison.OrdinalIgnoreCase)
                    If Not (a = -1) Then
                        cleanInnerStack.Append(stackInner.Substring(0, a - 2))
                        stackInner = stackInner.Substring(a, stackInner.Length - (a))
                    End If
                    b = stackInner.IndexOf(":", StringComparison.OrdinalIgnoreCase)
                    If Not (a = -1 OrElse b = -1) Then
                        stackInner = stackInner.Substring(b, stackInner.Length - b)
                    End If
                    If stackInner.IndexOfAny("\") = -1 Then
                        cleanInnerStack.Append(stackInner)
                    End If
                    counter += 1
                    If counter = 100 Then
                        Exit Do
                    End If
                Loop Until stackInner.IndexOfAny("\") <= 0
            Catch ex1 As ArgumentNullException
                cleanInnerStack.Length = 0 'Clear
                cleanInnerStack.Append(inner.StackTrace)
            Catch ex1 As ArgumentOutOfRangeException
                ' Falls back to the raw inner trace when a negative Substring index throws.
                cleanInnerStack.Length = 0 'Clear
                cleanInnerStack.Append(inner.StackTrace)
            End Try
        End If
        Return cleanInnerStack.ToString
    End Function

End Module
