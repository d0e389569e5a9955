' Stand-in for the FogBugz BugScout client (FogBugz.BugReport, FogBugz.BugReportSubmitException):
' sends a crash report to a BugScout submit page as a form-encoded POST (System.Net.WebClient).

Imports System.Collections.Specialized
Imports System.Net

Namespace Global.FogBugz

    Public Class BugReport

        Private ReadOnly m_url As String
        Private ReadOnly m_userName As String

        Public Sub New(ByVal url As String, ByVal userName As String)
            m_url = url
            m_userName = userName
        End Sub

        Public Property Project As String = String.Empty
        Public Property Area As String = String.Empty
        ''' <summary>The case title; reports with the same description are gathered in one case.</summary>
        Public Property Description As String = String.Empty
        Public Property ExtraInformation As String = String.Empty
        ''' <summary>Open a new case even when one with the same description exists.</summary>
        Public Property ForceNewBug As Boolean
        Public Property Email As String = String.Empty
        ''' <summary>The message the server returns when it has no other message for this case.</summary>
        Public Property DefaultMsg As String = String.Empty

        ''' <summary>The server's answer to the last Submit.</summary>
        Public ReadOnly Property Response As String
            Get
                Return m_response
            End Get
        End Property
        Private m_response As String = String.Empty

        ''' <summary>Posts the report; throws BugReportSubmitException when it cannot be sent.</summary>
        Public Sub Submit()
            Dim fields As New NameValueCollection()
            fields.Add("ScoutUserName", m_userName)
            fields.Add("ScoutProject", Project)
            fields.Add("ScoutArea", Area)
            fields.Add("Description", Description)
            fields.Add("Extra", ExtraInformation)
            fields.Add("Email", Email)
            fields.Add("ForceNewBug", If(ForceNewBug, "1", "0"))
            fields.Add("ScoutDefaultMessage", DefaultMsg)
            fields.Add("FriendlyResponse", "0")
            Try
                Using client As New WebClient()
                    Dim answer() As Byte = client.UploadValues(m_url, "POST", fields)
                    m_response = System.Text.Encoding.UTF8.GetString(answer)
                End Using
            Catch ex As WebException
                Throw New BugReportSubmitException("The bug report could not be sent: " & ex.Message, ex)
            Catch ex As NotSupportedException
                Throw New BugReportSubmitException("The bug report could not be sent: " & ex.Message, ex)
            Catch ex As ArgumentException
                Throw New BugReportSubmitException("The bug report could not be sent: " & ex.Message, ex)
            End Try
            If m_response.IndexOf("<Error>", StringComparison.OrdinalIgnoreCase) >= 0 Then
                Throw New BugReportSubmitException("The bug tracker refused the report: " & m_response)
            End If
        End Sub

    End Class

    Public Class BugReportSubmitException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

End Namespace
