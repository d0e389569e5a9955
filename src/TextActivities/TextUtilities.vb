' Turns a file into RTF text and maps the missing-letters enumeration to a count. GetRtfText
' checks the path, then reads the whole file through a StreamReader. A .rtf file has its embedded
' objects removed, and any other extension is read as plain text and converted to RTF. If the
' checked path comes back empty or the reader cannot be opened, it returns the fixed sample from
' GetDefaultRtfText instead. The reader is disposed in the Finally block on every return path
' after it is opened.
Namespace TextActivities
Module TextUtilities
#Region "RichTextBox"

    Public Function GetRtfText(filePath As String) As String

        ' An empty result from VerifyFilePath is treated as no usable file, so the default text is
        ' returned.
        filePath = FileUtilities.VerifyFilePath(filePath)
        Dim rtf As String = String.Empty
        If filePath = String.Empty Then
            rtf = GetDefaultRtfText()
            Return rtf
        End If

        Dim FPath As String
        FPath = filePath

        Dim myReader As IO.StreamReader = Nothing
        Try
            myReader = FileUtilities.OpenStreamReader(filePath, True)
            If myReader Is Nothing Then
                rtf = GetDefaultRtfText()
                Return rtf
            End If

            ' The extension is uppercased with invariant culture, so ".rtf" and ".Rtf" both take
            ' the RTF branch. A file with no extension falls to Case Else.
            Dim fileExt As String = IO.Path.GetExtension(FPath).ToUpperInvariant()

            Dim rtbText As String = String.Empty

            Dim rtName As String = String.Empty

            Select Case fileExt

                Case ".RTF"
                    rtbText = myReader.ReadToEnd()
                    rtf = RichTextUtilities.RemoveRtfObjects(rtbText)
                Case Else
                    rtName = myReader.ReadToEnd()

                    rtf = RichTextUtilities.ConvertNormalTextToRichText(rtName)

            End Select


            Return rtf

        Finally
            ' The Finally block also runs on the early Return above, where the reader is Nothing,
            ' so the guard is needed.
            If (myReader IsNot Nothing) Then
                myReader.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns a complete one-paragraph RTF document in Arial. \fs24 is in half-points, so the text
    ''' is 12 point.
    ''' </summary>
    Public Function GetDefaultRtfText() As String
        Return "{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang4105{\fonttbl{\f0\fnil\fcharset0 Arial;}}{\*\generator Riched20 6.2.9200}\viewkind4\uc1\pard\sa200\sl276\slmult1\fs24\lang9 She had been watching him ever since he had passed her and she had her eyes on him now. Matthew was not looking at her and would not have seen what she was really like if he had been, but an ordinary observer would have seen this: A child of about eleven, garbed in a very short, very tight, very ugly dress of yellowish-gray wincey. She wore a faded brown sailor hat and beneath the hat, extending down her back, were two braids of very thick, decidedly red hair. Her face was small, white and thin, also much freckled; her mouth was large and so were her eyes, which looked green in some lights and moods and gray in others.\par}"
    End Function

    ''' <summary>
    ''' Maps One through Six to 1 through 6. Any other value, including undefined ones, gives 1, so
    ''' the result is always between 1 and 6.
    ''' </summary>
    Public Function MissingLettersFromEnumeration(missingLetters As Enumerations.MissingLettersEnumeration) As Int32
        Select Case missingLetters
            Case Enumerations.MissingLettersEnumeration.One
                Return 1
            Case Enumerations.MissingLettersEnumeration.Two
                Return 2
            Case Enumerations.MissingLettersEnumeration.Three
                Return 3
            Case Enumerations.MissingLettersEnumeration.Four
                Return 4
            Case Enumerations.MissingLettersEnumeration.Five
                Return 5
            Case Enumerations.MissingLettersEnumeration.Six
                Return 6
            Case Else
                Return 1
        End Select
    End Function

#End Region


End Module
End Namespace
