' Stand-in for the FogBugz bug-report client (FogBugz.BugReport, FogBugz.BugReportSubmitException):
' sends a crash report's fields as a form-encoded POST (System.Net.WebClient) to the report address,
' e.g. the local stand-in server in stubs/LocalServer.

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
        Public Property Description As String = String.Empty
        Public Property ExtraInformation As String = String.Empty
        Public Property ForceNewBug As Boolean
        Public Property Email As String = String.Empty
        Public Property DefaultMsg As String = String.Empty

        ''' <summary>
        ''' Posts the report; throws BugReportSubmitException when the server can't be reached or
        ''' refuses it.
        ''' </summary>
        Public Sub Submit()
            Dim fields As New NameValueCollection()
            fields.Add("UserName", m_userName)
            fields.Add("Project", Project)
            fields.Add("Area", Area)
            fields.Add("Description", Description)
            fields.Add("ExtraInformation", ExtraInformation)
            fields.Add("Email", Email)
            fields.Add("ForceNewBug", ForceNewBug.ToString)
            fields.Add("DefaultMsg", DefaultMsg)
            Try
                Using client As New WebClient()
                    client.UploadValues(m_url, "POST", fields)
                End Using
            Catch ex As WebException
                Throw New BugReportSubmitException("The bug report could not be sent: " & ex.Message, ex)
            Catch ex As NotSupportedException
                Throw New BugReportSubmitException("The bug report could not be sent: " & ex.Message, ex)
            Catch ex As ArgumentException
                Throw New BugReportSubmitException("The bug report could not be sent: " & ex.Message, ex)
            End Try
        End Sub

    End Class

    Public Class BugReportSubmitException
        Inherits Exception

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

End Namespace
