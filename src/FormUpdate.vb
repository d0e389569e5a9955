''' <summary>
''' Shows the installed product version, downloads the latest version text from the update URL in
''' the application settings, and reports whether a newer release exists. Loading the form runs the
''' check once. The check fills the labels and shows the get-update button only when the remote
''' version is higher. That button opens a browser page chosen by the first edition flag in
''' MyGlobalVariables that is set. Network, read, parse and indexing failures all end with the same
''' "unable to retrieve" message instead of an error dialog.
''' </summary>
Public Class FormUpdate

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Dim messageFont As Font = System.Drawing.SystemFonts.MessageBoxFont
        ' Builds a new font from the system message box font's name, size and style so the form's
        ' controls take on the standard dialog typeface.
        Me.Font = New System.Drawing.Font(messageFont.Name, messageFont.Size, messageFont.Style)
    End Sub

    Private Sub FormUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CheckForUpdates()
    End Sub

    Private Sub CheckForUpdates()
        ' The comparison below reads four dot-separated numeric parts from the installed version.
        Dim pieces() As String = Split(Application.ProductVersion, ".")

        Me.LabelInstalledVersion.Text = "Installed version:   " & Application.ProductVersion

        Try
            Using client As New System.Net.WebClient()
                Dim url As New Uri(FormWorkspace.AppSettings.UpdateVersionUrl)
                Dim version As String
                ' The whole response body is read as one string, expected as
                ' major.minor.build.revision followed by a fifth part that is shown as the release
                ' date.
                Using stream As New System.IO.StreamReader(client.OpenRead(url))
                    version = stream.ReadToEnd()
                End Using

                If version <> "" Then
                    Dim latest() As String = Split(version, ".")
                    Dim update As Boolean

                    If CInt(latest(0)) > CInt(pieces(0)) Then
                        update = True
                    ElseIf CInt(latest(0)) = CInt(pieces(0)) Then
                        If CInt(latest(1)) > CInt(pieces(1)) Then
                            update = True
                        ElseIf CInt(latest(1)) = CInt(pieces(1)) Then
                            If CInt(latest(2)) > CInt(pieces(2)) Then
                                update = True
                            ElseIf CInt(latest(2)) = CInt(pieces(2)) Then
                                If CInt(latest(3)) > CInt(pieces(3)) Then
                                    update = True
                                End If
                            End If
                        End If
                    End If

                    Me.LabelLatestVersion.Text = String.Format(System.Globalization.CultureInfo.InvariantCulture, "Latest version available:   {0}.{1}.{2}.{3}", latest(0), latest(1), latest(2), latest(3))
                    ' The fifth part is shown as received, without parsing.
                    Me.LabelReleaseDate.Text = "Release date:   " & latest(4)
                    Me.LabelReleaseDate.Visible = True

                    If update Then
                        Me.LabelUpdateAvailable.Text = "An updated version is available."
                        Me.ButtonGetUpdate.Visible = True
                    Else
                        Me.LabelUpdateAvailable.Text = "You have the latest version."
                    End If
                Else
                    Me.LabelUpdateAvailable.Text = String.Empty
                    Me.LabelLatestVersion.Text = "Unable to retrieve version information."
                End If
            End Using

        Catch ex As Exception When TypeOf ex Is System.Net.WebException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is IndexOutOfRangeException OrElse TypeOf ex Is System.IO.IOException
            ' Reached when the download fails or a part is missing or not a whole number. For
            ' example, a reply with fewer than five parts raises IndexOutOfRangeException. Other
            ' exception types are not caught here.
            Me.LabelUpdateAvailable.Text = String.Empty
            Me.LabelLatestVersion.Text = "Unable to retrieve version information."
        Finally
        End Try
    End Sub

    Private Sub ButtonGetUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetUpdate.Click
        Dim url As Uri

        ' Select Case True takes the first listed flag that is True, so when several edition flags
        ' are set the earlier case wins. When none is set, Case Else is used.
        Select Case True
            Case MyGlobalVariables.Evaluation
                url = New Uri("http://www.vendor.example/downloads?utm_source=appvocab5eval=app&utm_medium=update&utm_campaign=appvocab5")
            Case MyGlobalVariables.WordSearch
                url = New Uri("http://www.vendor.example/downloads?utm_source=appvocab5ws&utm_medium=update&utm_campaign=appvocab5")
            Case MyGlobalVariables.Starter
                url = New Uri("http://www.vendor.example/login.aspx?utm_source=appvocab5starter&utm_medium=update&utm_campaign=appvocab5")
            Case MyGlobalVariables.Basic
                url = New Uri("http://www.vendor.example/login.aspx?utm_source=appvocab5basic&utm_medium=update&utm_campaign=appvocab5")
            Case MyGlobalVariables.Professional
                url = New Uri("http://www.vendor.example/login.aspx?utm_source=appvocab5pro&utm_medium=update&utm_campaign=appvocab5")
            Case Else
                url = New Uri("http://www.vendor.example/downloads?utm_source=appvocab5else&utm_medium=update&utm_campaign=appvocab5")
        End Select

        Utilities.OpenInBrowser(url)
    End Sub

End Class
