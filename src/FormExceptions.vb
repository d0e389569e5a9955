' Shows an error to the user and lets them send it as a bug report, copy it, or view it in full.
' The caller fills ErrorApp, ErrorTitle and ErrorReport before showing the form; the button
' handlers read these together with the e-mail and additional-information text boxes. Send builds
' and submits the report and then closes the form. Copy puts a plain-text summary on the
' clipboard, and View opens the full report in a separate dialog.
Imports System.Net.Mail
Imports System.Windows.Forms.Form

Partial Friend Class FormExceptions
    Public Property ErrorApp() As String
        Get
            Return _errorApp
        End Get
        Set(ByVal value As String)
            _errorApp = value
        End Set
    End Property
    Private _errorApp As String = String.Empty

    Public Property ErrorTitle() As String
        Get
            Return _errorTitle
        End Get
        Set(ByVal value As String)
            _errorTitle = value
        End Set
    End Property
    Private _errorTitle As String = String.Empty

    Public Property ErrorReport() As String
        Get
            Return _errorReport
        End Get
        Set(ByVal value As String)
            _errorReport = value
        End Set
    End Property
    Private _errorReport As String = String.Empty

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Each new Font copies the message-box font's name and style; the title and subtitle keep
        ' these but are set to 18 and 14 points.
        Dim sysFont As Font = SystemFonts.MessageBoxFont
        Me.Font = New Font(sysFont.Name, sysFont.Size, sysFont.Style)
        LabelTitle.Font = New Font(sysFont.Name, 18, sysFont.Style)
        LabelSubTitle.Font = New Font(sysFont.Name, 14, sysFont.Style)
    End Sub

#Region "button"
    Private Sub ButtonSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSend.Click
        ' The wait cursor covers the blocking submit. SendReport shows its own message on failure
        ' before Close runs, so the form is still open to own that message.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        SendReport()
        Me.Close()

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub ButtonCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCopy.Click

        ' The clipboard gets the same three sections that a sent report carries; nothing is
        ' submitted.
        System.Windows.Forms.Clipboard.SetText(AcquireMessageBody())

    End Sub
#End Region

    Private Function AcquireMessageBody() As String
        ' Sections are separated by a blank line, and empty fields still keep their heading; for
        ' example, no e-mail gives "EMAIL ADDRESS: " followed by a blank line.
        Dim MyText As String = _
            "EMAIL ADDRESS: " & TextBoxEmail.Text & _
            vbCrLf & vbCrLf & _
            "ADDITIONAL INFORMATION: " & TextBoxAdditional.Text & _
            vbCrLf & vbCrLf & _
            "ERROR REPORT: " & ErrorReport
        Return MyText
    End Function

    Private Sub LinkLabelLabelSupport_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelSupport.LinkClicked
        Dim emailVerbiage As String = "mailto:support@company.example"

        ' Every one of the four caught failure types from Process.Start leads to the same info
        ' message; any other exception is not caught here.
        Try
            System.Diagnostics.Process.Start(emailVerbiage)
        Catch ex As ObjectDisposedException
            Utilities.ShowInfoMessage(Me, "Mail application could not be opened.")
        Catch ex As ArgumentException
            Utilities.ShowInfoMessage(Me, "Mail application could not be opened.")
        Catch ex As System.IO.FileNotFoundException
            Utilities.ShowInfoMessage(Me, "Mail application could not be opened.")
        Catch ex As System.ComponentModel.Win32Exception
            Utilities.ShowInfoMessage(Me, "Mail application could not be opened.")
        End Try
    End Sub

    Private Sub SendReport()
        Try
            Dim myReport As New FogBugz.BugReport(FormWorkspace.AppSettings.BugReportUrl, "scoutuser")
            myReport.Project = "New Bugs"
            myReport.Area = "Submitted Bugs"

            ' Title and application name are joined with one space, e.g. "Crash" and "Editor" give
            ' "Crash Editor".
            myReport.Description = ErrorTitle & " " & ErrorApp

            Dim moreDescription As String = String.Empty
            If TextBoxAdditional.Text.Trim() = String.Empty Then
                moreDescription = "No additional information."
            Else
                moreDescription = TextBoxAdditional.Text.Trim
            End If

            ' Placeholder {1} appears twice, so a blank line separates the report from the user
            ' text. For example, a blank box gives ErrorReport, two newlines, then "ADDITIONAL
            ' INFO FROM USER: No additional information."
            myReport.ExtraInformation = String.Format(Globalization.CultureInfo.InvariantCulture, "{0}{1}{1}ADDITIONAL INFO FROM USER: {2}", ErrorReport, vbNewLine, moreDescription)

            myReport.ForceNewBug = True

            ' The emptiness test trims the text, but a non-empty address is assigned untrimmed.
            If TextBoxEmail.Text.Trim = String.Empty Then
                myReport.Email = "NoEmailAddress"
            Else
                myReport.Email = Me.TextBoxEmail.Text
            End If

            myReport.DefaultMsg = "Thank you."

            myReport.Submit()
        Catch ex As FogBugz.BugReportSubmitException
            Utilities.ShowInfoMessage(Me, "Error report could not be sent.")
        End Try

    End Sub

#Region "report"
    Private Sub ButtonViewReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonViewReport.Click
        ' Using disposes the dialog after ShowDialog returns, since a form shown modally is hidden
        ' rather than disposed when closed.
        Using myReportForm As New FormErrorReport
            myReportForm.TextBox1.Text = ErrorReport
            myReportForm.ShowDialog()
        End Using
    End Sub
#End Region
End Class
