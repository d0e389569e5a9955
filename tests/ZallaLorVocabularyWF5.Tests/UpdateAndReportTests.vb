Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports ZallaLor.VocabularyWF5

''' <summary>
''' Check for Updates and the error report, against the local stand-in server that the settings
''' point at.
''' </summary>
Public Class UpdateAndReportTests

    ''' <summary>
    ''' The server is already listening when it is returned, and the caller disposes it.
    ''' </summary>
    Private Shared Function StartServer(ByVal port As Integer, ByVal versionText As String, ByVal reportsFile As String) As LocalServer.VersionAndReportServer
        Dim server As New LocalServer.VersionAndReportServer(port, versionText, reportsFile)
        server.Start()
        Return server
    End Function

    ''' <summary>
    ''' The Using block disposes the server once the form is returned. This only works because the
    ''' form fetches the version while it is shown. The form stays open for the caller to dispose.
    ''' </summary>
    Private Shared Function CheckForUpdates(ByVal latestVersion As String) As FormUpdate
        Using server As LocalServer.VersionAndReportServer = StartServer(8771, latestVersion, Path.GetTempFileName)
            ' The settings belong to the main window's shared instance, so this address stays set
            ' for later tests in the same process.
            TestDocument.Workspace.AppSettings.UpdateVersionUrl = "http://127.0.0.1:8771/version.txt"
            Dim form As New FormUpdate
            form.Show()
            Return form
        End Using
    End Function

    <Fact>
    Public Sub UpdateCheckComparesTheLatestWithTheInstalledVersion()
        ' The installed version is that of the program that runs the tests.
        Dim installedMajor As Integer = CInt(Application.ProductVersion.Split("."c)(0))
        Dim newerVersion As String = (installedMajor + 1) & ".0.0.0"
        Dim olderVersion As String = (installedMajor - 1) & ".9.9.9"
        ' The part after the fourth dot is the release date that LabelReleaseDate shows.
        Using newer As FormUpdate = CheckForUpdates(newerVersion & ".2026-12-01")
            Assert.Equal("An updated version is available.", newer.LabelUpdateAvailable.Text)
            Assert.True(newer.ButtonGetUpdate.Visible)
            Assert.Contains("2026-12-01", newer.LabelReleaseDate.Text)
        End Using
        Using older As FormUpdate = CheckForUpdates(olderVersion & ".2026-01-01")
            Assert.Equal("You have the latest version.", older.LabelUpdateAvailable.Text)
            Assert.False(older.ButtonGetUpdate.Visible)
        End Using
        ' a reply that is no version, such as an error page, is reported, not thrown
        Using broken As FormUpdate = CheckForUpdates("<html>Not found</html>")
            ' The failure appears in LabelLatestVersion, not in LabelUpdateAvailable.
            Assert.Equal("Unable to retrieve version information.", broken.LabelLatestVersion.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ErrorReportReachesTheTrackerWithItsFields()
        Dim reportsFile As String = Path.GetTempFileName
        Using server As LocalServer.VersionAndReportServer = StartServer(8772, "5.0.0.0.x", reportsFile)
            TestDocument.Workspace.AppSettings.BugReportUrl = "http://127.0.0.1:8772/report"
            Using form As New FormExceptions
                form.ErrorTitle = "Object reference not set"
                form.ErrorApp = "v.5.0.0.0"
                form.ErrorReport = "STACK: at Somewhere"
                form.TextBoxEmail.Text = "teacher@school.test"
                form.TextBoxAdditional.Text = "It happened on save."
                form.Show()
                ' The reports file is read only after the form and server are disposed, which
                ' assumes the send has finished by the time the click returns.
                form.ButtonSend.PerformClick()
            End Using
        End Using
        Dim report As String = File.ReadAllText(reportsFile)
        ' The description joins the error title and the application version with one space.
        Assert.Contains("Description: Object reference not set v.5.0.0.0", report)
        Assert.Contains("Email: teacher@school.test", report)
        Assert.Contains("STACK: at Somewhere", report)
        Assert.Contains("ADDITIONAL INFO FROM USER: It happened on save.", report)
        ' The project field is filled by the form itself; the test never sets it.
        Assert.Contains("Project: New Bugs", report)
    End Sub

End Class
