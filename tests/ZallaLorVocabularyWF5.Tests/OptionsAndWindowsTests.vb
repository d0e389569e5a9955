Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports Xunit
Imports ZallaLor.VocabularyWF5
Imports ZallaLor.VocabularyWF5.Enumerations

''' <summary>
''' The program options as the Options window saves them and the next start reads them back, the
''' sample files its Replace buttons restore, the design elements' edit buttons and the stack an
''' error report carries.
''' </summary>
Public Class OptionsAndWindowsTests

    Private Const SpanishLetters As String = "abcdefghijklmnñopqrstuvwxyz"

    ''' <summary>
    ''' Choices made in the window's own controls, OK, the settings written on close and read by
    ''' the next start: the window opens again showing them.
    ''' </summary>
    <Fact>
    Public Sub OptionsOkSavesEveryChoiceAndTheNextStartShowsThem()
        Dim workspace As FormWorkspace = TestDocument.Workspace
        Dim original As MyApplicationSettings = workspace.AppSettings
        Dim settingsFile As String = FileUtilities.AcquireApplicationDataFolder() & "\appsettings.xml"
        Dim before As Byte() = If(File.Exists(settingsFile), File.ReadAllBytes(settingsFile), Nothing)
        Dim templates As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "Templates " & Guid.NewGuid.ToString("N"))).FullName
        Try
            workspace.AppSettings = New MyApplicationSettings
            ' The window looks for the clip-art folder and warns when there is none.
            workspace.AppSettings.ClipartFolder = templates
            Dim autoCheck As Boolean = Not workspace.AppSettings.AutoSpellchecker
            Using form As New FormOptions
                form.Show()
                form.ComboBoxBackground.SelectedIndex = 12
                form.ComboBoxTheme.SelectedIndex = 7
                form.ComboBoxBackupInterval.SelectedIndex = 3
                form.CheckBoxAutoCheck.Checked = autoCheck
                form.ComboBoxAlphabet.SelectedItem = "Spanish"
                form.ComboBoxScript.SelectedItem = "Custom 2"
                form.TextBoxScript.Text = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                form.ComboBoxNumberingScript.SelectedItem = "Danish"
                form.TextBoxTemplates.Text = templates
                form.ButtonOk.PerformClick()
            End Using

            Dim settings As MyApplicationSettings = workspace.AppSettings
            Assert.Equal(12, settings.SelectedBackground)
            Assert.Equal(7, settings.SelectedTheme)
            Assert.Equal(3, settings.BackupInterval)
            Assert.Equal(autoCheck, settings.AutoSpellchecker)
            Assert.Equal("Spanish", settings.AlphabetName)
            Assert.Equal(SpanishLetters, settings.Alphabet)
            Assert.Equal("ABCDEFGHIJKLMNOPQRSTUVWXYZ", settings.CustomScript2)
            Assert.Equal("abcdefghijklmnopqrstuvwxyzæøå", settings.NumberingScript)
            Assert.Equal(templates, settings.TemplatesFolder)
            ' The Alphabet element shows the chosen alphabet.
            Dim alphabet As New DesignElements.AlphabetTable
            alphabet.Build(SystemFonts.DefaultFont, Color.Black, 600, AlphabetScriptEnumeration.Alphabet)
            Assert.Contains("Ññ", DirectCast(GetType(DesignElements.AlphabetTable).GetField("m_letters", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(alphabet), List(Of String)))

            ' Closing the program writes the settings; the next start reads them.
            settings.WriteProperties()
            workspace.AppSettings = New MyApplicationSettings
            workspace.AppSettings.ReadProperties()
            Using form As New FormOptions
                form.Show()
                Assert.Equal("Stars", form.ComboBoxBackground.Text)
                Assert.Equal("Mint", form.ComboBoxTheme.Text)
                Assert.Equal("15 Minutes", form.ComboBoxBackupInterval.Text)
                Assert.Equal(autoCheck, form.CheckBoxAutoCheck.Checked)
                Assert.Equal("Spanish", form.ComboBoxAlphabet.Text)
                Assert.Equal(SpanishLetters, form.TextBoxAlphabet.Text)
                Assert.Equal("Custom 2", form.ComboBoxScript.Text)
                Assert.Equal("ABCDEFGHIJKLMNOPQRSTUVWXYZ", form.TextBoxScript.Text)
                Assert.Equal("Danish", form.ComboBoxNumberingScript.Text)
                Assert.Equal(templates, form.TextBoxTemplates.Text)
            End Using
        Finally
            workspace.AppSettings = original
            If before Is Nothing Then
                File.Delete(settingsFile)
            Else
                File.WriteAllBytes(settingsFile, before)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Restoring the sample files (the Replace buttons, and the first start) copies the samples
    ''' missing from the folder and leaves the files there, edited or not, as they are.
    ''' </summary>
    <Fact>
    Public Sub RestoringSamplesCopiesMissingFilesAndKeepsEditedOnes()
        Dim samples As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "Samples " & Guid.NewGuid.ToString("N"))).FullName
        Dim folder As String = Path.Combine(Path.GetTempPath, "Epigraphs " & Guid.NewGuid.ToString("N"))
        File.WriteAllText(Path.Combine(samples, "riddles.vqr"), "sample riddles")
        File.WriteAllText(Path.Combine(samples, "quotations.vqr"), "sample quotations")
        File.WriteAllText(Path.Combine(samples, "notes.txt"), "not a collection")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "quotations.vqr"), "the teacher's own quotations")

        Assert.True(FileUtilities.PlaceFiles(samples, folder, ".vqr"))

        Assert.Equal("sample riddles", File.ReadAllText(Path.Combine(folder, "riddles.vqr")))
        Assert.Equal("the teacher's own quotations", File.ReadAllText(Path.Combine(folder, "quotations.vqr")))
        Assert.False(File.Exists(Path.Combine(folder, "notes.txt")))
    End Sub

    ''' <summary>
    ''' The edit buttons of a design element open its own editor: the document sends them there
    ''' because a design element is of no activity kind.
    ''' </summary>
    <Fact>
    Public Sub DesignElementsAreOfNoActivityKind()
        Assert.Equal(ActivityTypeEnumeration.None, New DesignElements.ImageElement().ActivityType)
        Assert.Equal(ActivityTypeEnumeration.None, New DesignElements.TitleGroupElement().ActivityType)
        Assert.Equal(ActivityTypeEnumeration.None, New DesignElements.EpigraphElement().ActivityType)
        Dim doc As UDocument = TestDocument.NewDocument()
        Assert.Equal(ActivityTypeEnumeration.Wordlists, TestDocument.AddActivity(doc, "Wordlists.Alphabetical").ActivityType)
    End Sub

    ''' <summary>
    ''' The error report shown for an unhandled error names the method that failed: a stack
    ''' without Windows paths (as Mono writes it) is kept whole, at each level of inner errors.
    ''' </summary>
    <Fact>
    Public Sub ErrorReportKeepsTheFrameThatFailed()
        Dim report As String = ReportOf(AddressOf FailHere)
        Assert.NotNull(report)
        Assert.Contains("DESCRIPTION: The list ran out.", report)
        Assert.Matches("STACK: +at [^\r\n]*FailHere", report)

        report = ReportOf(Sub()
                              Try
                                  FailAround()
                              Catch ex As ArgumentException
                                  Throw New InvalidOperationException("The sheet was not made.", ex)
                              End Try
                          End Sub)
        Assert.Matches("INNER EXCEPTION 1:[^\r\n]*\r\n[^\r\n]*\r\n[^\r\n]*\r\nINNER EXCEPTION STACK: +at [^\r\n]*FailAround", report)
        Assert.Matches("INNER EXCEPTION 2:[^\r\n]*\r\n[^\r\n]*\r\n[^\r\n]*\r\nINNER EXCEPTION STACK: +at [^\r\n]*FailHere", report)
    End Sub

    ''' <summary>The report that the error window shows for the error that fail throws.</summary>
    Private Shared Function ReportOf(ByVal fail As Action) As String
        Dim report As String = Nothing
        Using closer As New System.Windows.Forms.Timer
            closer.Interval = 100
            AddHandler closer.Tick, Sub(sender As Object, e As System.EventArgs)
                                        For Each form As Form In Application.OpenForms
                                            Dim shown As FormExceptions = TryCast(form, FormExceptions)
                                            If shown IsNot Nothing Then
                                                report = shown.ErrorReport
                                                shown.Close()
                                                closer.Stop()
                                                Return
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            Try
                fail()
            Catch ex As InvalidOperationException
                Exceptions.Handle(ex)
            End Try
        End Using
        Return report
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Sub FailHere()
        Throw New InvalidOperationException("The list ran out.")
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Sub FailAround()
        Try
            FailHere()
        Catch ex As InvalidOperationException
            Throw New ArgumentException("No list.", ex)
        End Try
    End Sub

End Class
