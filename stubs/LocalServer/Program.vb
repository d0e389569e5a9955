' Stand-in for the two servers the program talks to and that can't be had here: the vendor's web
' server, which serves the latest version as text for Check for Updates, and the bug tracker,
' which receives the error reports that the program's report client (stubs/FogBugz) posts.
' It listens on this machine only. Point the program's settings UpdateVersionUrl and BugReportUrl
' at it (see the README).

Imports System.IO
Imports System.Net
Imports System.Text

Namespace LocalServer

    ''' <summary>
    ''' Answers every GET with the version text ("major.minor.build.revision.release date") and
    ''' stores every POSTed report's fields, one report a block, in the reports file.
    ''' </summary>
    Public Class VersionAndReportServer
        Implements IDisposable

        Private ReadOnly m_listener As New HttpListener
        Private ReadOnly m_versionText As String
        Private ReadOnly m_reportsFile As String

        Public Sub New(ByVal port As Integer, ByVal versionText As String, ByVal reportsFile As String)
            m_versionText = versionText
            m_reportsFile = reportsFile
            m_listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        End Sub

        Public Sub Start()
            m_listener.Start()
            m_listener.BeginGetContext(AddressOf Answer, Nothing)
        End Sub

        Private Sub Answer(ByVal result As IAsyncResult)
            Dim context As HttpListenerContext
            Try
                context = m_listener.EndGetContext(result)
                m_listener.BeginGetContext(AddressOf Answer, Nothing)
            Catch ex As ObjectDisposedException
                Return
            Catch ex As HttpListenerException
                Return
            End Try

            Dim reply As String
            If context.Request.HttpMethod = "POST" Then
                Dim body As String
                Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
                    body = reader.ReadToEnd()
                End Using
                Dim report As New StringBuilder
                For Each pair As String In body.Split("&"c)
                    Dim parts() As String = pair.Split(New Char() {"="c}, 2)
                    Dim value As String = If(parts.Length = 2, parts(1), String.Empty)
                    report.AppendLine(Uri.UnescapeDataString(parts(0)) & ": " & Uri.UnescapeDataString(value.Replace("+", " ")))
                Next
                SyncLock m_listener
                    File.AppendAllText(m_reportsFile, report.ToString & Environment.NewLine)
                End SyncLock
                Console.WriteLine("Report received:" & Environment.NewLine & report.ToString)
                reply = "Thank you."
            Else
                reply = m_versionText
            End If

            Dim bytes() As Byte = Encoding.UTF8.GetBytes(reply)
            context.Response.ContentType = "text/plain; charset=utf-8"
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_listener.Close()
        End Sub
    End Class

    Module Program
        ''' <summary>
        ''' LocalServer.exe [port] [version text] [reports file]; defaults 8765,
        ''' "5.0.0.1.2026-12-01" and reports.txt. Runs until Enter is pressed (or until stopped).
        ''' </summary>
        Sub Main(ByVal args() As String)
            Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8765)
            Dim versionText As String = If(args.Length > 1, args(1), "5.0.0.1.2026-12-01")
            Dim reportsFile As String = If(args.Length > 2, args(2), "reports.txt")
            Using server As New VersionAndReportServer(port, versionText, reportsFile)
                server.Start()
                Console.WriteLine("Listening on http://127.0.0.1:" & port & "/ (version " & versionText & ", reports in " & reportsFile & ")")
                If Console.In.ReadLine() Is Nothing Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
            End Using
        End Sub
    End Module

End Namespace
