' Resolves and prepares the folders and sample files the application works with, opens files for
' reading and writing, and imports line-based text files into collections. Most Acquire functions
' follow one pattern: read a path stored in FormWorkspace.AppSettings, fall back to a default
' built from AcquireVocabularyDocumentsFolder or Application.StartupPath, make sure the folder
' exists through DirectoryExists, and write the result back to the setting so later calls reuse
' it. Expected failures come back as String.Empty or Nothing, often after a warning, while
' GetRelativePath throws instead. The Refresh subs copy bundled sample files from the install
' folder into the user's folders through PlaceFiles and GetFileNames. The file-path functions then
' pick the first sample present when no current file is stored, so Refresh should run before them
' on a fresh install.
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices

Module FileUtilities
    ''' <summary>
    ''' Win32 file attribute flags passed to PathRelativePathTo by GetPathAttribute, telling it
    ''' whether each end of the relative path is a directory or a file.
    ''' </summary>
    Private Const FILE_ATTRIBUTE_DIRECTORY As Integer = &H10
    Private Const FILE_ATTRIBUTE_NORMAL As Integer = &H80

    ''' <summary>
    ''' Resolves this product's folder under the per-user application data folder and creates it if
    ''' needed. Returns String.Empty when the special folder can't be read or the subfolder can't be
    ''' created, and warns only in the second case.
    ''' </summary>
    Public Function AcquireApplicationDataFolder() As String
        Dim folderPath As String = String.Empty
        Dim applicationDataFolderPath As String = String.Empty
        Try
            applicationDataFolderPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        Catch ex As ArgumentException '(typically)
            Return String.Empty
        Catch ex As System.DllNotFoundException '(when not running Windows...)
            Return String.Empty
        End Try
        folderPath = applicationDataFolderPath & "\Maple Grove Software\Vocabulary Worksheet Factory 5"
        ' An empty message from DirectoryExists means the folder already existed or was just
        ' created; any other value is the exception text to show.
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage = String.Empty Then
            'it exists or has been created
            Return folderPath
        End If
        Utilities.ShowWarningMessage("Failed to create the Vocabulary Worksheet Factory 5 product folder in application data folder. Reason: " & errorMessage)
        Return String.Empty

    End Function

    ''' <summary>
    ''' Same lookup as AcquireApplicationDataFolder but for the previous major version's folder, and
    ''' with no warning on failure. Because DirectoryExists creates missing folders, calling this
    ''' makes that older folder exist even where it never did.
    ''' </summary>
    Public Function AcquireApplicationDataFolderVersion4() As String
        Dim folderPath As String = String.Empty
        Dim applicationDataFolderPath As String = String.Empty
        Try
            applicationDataFolderPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        Catch ex As ArgumentException '(typically)
            Return String.Empty
        Catch ex As System.DllNotFoundException '(when not running Windows...)
            Return String.Empty
        End Try
        folderPath = applicationDataFolderPath & "\Maple Grove Software\Vocabulary Worksheet Factory 4"
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage <> String.Empty Then
            Return String.Empty
        Else
            Return folderPath '(it exists or has been created)
        End If

    End Function

    ''' <summary>
    ''' Resolves a fixed subfolder of the user's personal documents folder, creating it if missing,
    ''' and warns and returns String.Empty if it can't be created.
    ''' </summary>
    Public Function AcquireZallaLornologiesDocumentsFolder() As String

        Dim folderPath As String = String.Empty
        Dim personalFolderPath As String = String.Empty
        Try
            personalFolderPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        Catch ex As ArgumentException '(typically)
            ' A failed lookup is attempted once more with the same call; if that also fails,
            ' personalFolderPath keeps its empty starting value.
            Try
                personalFolderPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            Catch retryEx As ArgumentException '(typically)

            End Try
        End Try
        folderPath = personalFolderPath & "\Maple Grove Software"
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage <> String.Empty Then
            Utilities.ShowWarningMessage("Failed to create the Maple Grove Software document folder in personal documents folder. Reason: " & errorMessage)
            Return String.Empty
        Else
            Return folderPath '(it exists or has been created)
        End If

    End Function

    ''' <summary>
    ''' Parent of the default Epigraphs, Documents, Templates, Design Groups, Text, Word Lists and
    ''' Sentences folders, built under AcquireZallaLornologiesDocumentsFolder. Fails silently with
    ''' String.Empty; the callers show their own warnings.
    ''' </summary>
    Public Function AcquireVocabularyDocumentsFolder() As String

        Dim folderPath As String = String.Empty
        ' Because folderPath starts empty, this default subfolder is used on every call.
        If folderPath = String.Empty Then
            folderPath = AcquireZallaLornologiesDocumentsFolder() & "\Vocabulary Worksheet Factory"
        End If
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage <> String.Empty Then
            Return String.Empty
        Else
            Return folderPath '(it exists or has been created)
        End If

    End Function

    ''' <summary>
    ''' Uses the stored FolderEpigraphs setting when present, otherwise the default under the
    ''' vocabulary documents folder. On success the path is saved back, so after the first call the
    ''' default becomes the stored value.
    ''' </summary>
    Public Function AcquireEpigraphsFolder() As String

        Dim folderPath As String = FormWorkspace.AppSettings.FolderEpigraphs
        If folderPath = String.Empty Then
            folderPath = AcquireVocabularyDocumentsFolder() & "\Epigraphs"
        End If
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage <> String.Empty Then
            Utilities.ShowWarningMessage("Failed to create the Epigraphs folder in Vocabulary Worksheet Factory folder. Reason: " & errorMessage)
            Return String.Empty
        Else
            FormWorkspace.AppSettings.FolderEpigraphs = folderPath
            Return folderPath '(it exists or has been created)
        End If

    End Function

    ''' <summary>
    ''' Import folder for epigraphs, taken from its own setting or copied once from
    ''' AcquireEpigraphsFolder and saved. Existence isn't rechecked here, and an empty result is
    ''' saved as-is, so the next call tries the lookup again.
    ''' </summary>
    Public Function AcquireImportFolderEpigraphs() As String

        Dim folderPath As String = FormWorkspace.AppSettings.ImportFolderEpigraphs
        If folderPath = String.Empty Then
            folderPath = AcquireEpigraphsFolder()
            FormWorkspace.AppSettings.ImportFolderEpigraphs = folderPath
        End If
        Return folderPath

    End Function

    ''' <summary>
    ''' Returns the current epigraphs file, choosing a sample when none is stored. Example: with no
    ''' stored path, riddles.vqr missing and quotations.vqr present, the quotations path is returned
    ''' and saved as CurrentEpigraphsFilePath. A stored path that no longer exists returns
    ''' String.Empty and does not fall back to the samples.
    ''' </summary>
    Public Function AcquireEpigraphsFilePath() As String

        Dim filePath As String = FormWorkspace.AppSettings.CurrentEpigraphsFilePath
        If filePath = String.Empty Then
#Region "configure sample document filePath"
            'configure sample filePath
            filePath = AcquireEpigraphsFolder() & "\riddles.vqr"
            If Not File.Exists(filePath) Then
                filePath = AcquireEpigraphsFolder() & "\quotations.vqr"
            End If
            If Not File.Exists(filePath) Then
                Return String.Empty
            End If
#End Region
        End If
        ' Needed for the stored-path case; the sample branch has already confirmed that its
        ' candidate exists.
        If Not File.Exists(filePath) Then
            Return String.Empty
        Else
            ' Only a path that exists on disk is persisted.
            FormWorkspace.AppSettings.CurrentEpigraphsFilePath = filePath
            Return filePath
        End If

    End Function

    ''' <summary>
    ''' Same pattern as AcquireEpigraphsFolder for the Documents folder, stored in the
    ''' DocumentsFolder setting.
    ''' </summary>
    Public Function AcquireDocumentsFolder() As String

        Dim folderPath As String = FormWorkspace.AppSettings.DocumentsFolder
        If folderPath = String.Empty Then
            folderPath = AcquireVocabularyDocumentsFolder() & "\Documents"
        End If
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage <> String.Empty Then
            Utilities.ShowWarningMessage("Failed to create the Documents folder in Vocabulary Worksheet Factory folder. Reason: " & errorMessage)
            Return String.Empty
        Else
            FormWorkspace.AppSettings.DocumentsFolder = folderPath
            Return folderPath '(it exists or has been created)
        End If

    End Function

    ''' <summary>
    ''' Template folder beside the executable. DirectoryExists creates it if absent, so a missing
    ''' install folder becomes an empty directory instead of an error. Returns String.Empty silently
    ''' on failure.
    ''' </summary>
    Public Function AcquireDefaultTemplatesFolder() As String

        Dim folderPath As String = Application.StartupPath & "\Templates"
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage <> String.Empty Then
            Return String.Empty
        Else
            Return folderPath '(it exists or has been created)
        End If

    End Function

    ''' <summary>
    ''' User templates folder, distinct from AcquireDefaultTemplatesFolder; resolved and saved in
    ''' TemplatesFolder, with a warning on failure.
    ''' </summary>
    Public Function AcquireTemplatesFolder() As String

        Dim folderPath As String = FormWorkspace.AppSettings.TemplatesFolder
        If folderPath = String.Empty Then
            folderPath = AcquireVocabularyDocumentsFolder() & "\Templates"
        End If
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage <> String.Empty Then
            Utilities.ShowWarningMessage("Failed to create the Templates folder in Vocabulary Worksheet Factory folder. Reason: " & errorMessage)
            Return String.Empty
        Else
            FormWorkspace.AppSettings.TemplatesFolder = folderPath
            Return folderPath '(it exists or has been created)
        End If

    End Function

    ''' <summary>
    ''' Install-folder counterpart of AcquireDesignGroupsFolder, with the same create-if-missing
    ''' behaviour as AcquireDefaultTemplatesFolder.
    ''' </summary>
    Public Function AcquireDefaultDesignGroupsFolder() As String

        Dim folderPath As String = Application.StartupPath & "\Design Groups"
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage <> String.Empty Then
            Return String.Empty
        Else
            Return folderPath '(it exists or has been created)
        End If

    End Function

    ''' <summary>
    ''' The path is kept in the DesignObjectsFolder setting, whose name differs from the folder it
    ''' describes.
    ''' </summary>
    Public Function AcquireDesignGroupsFolder() As String

        Dim folderPath As String = FormWorkspace.AppSettings.DesignObjectsFolder
        If folderPath = String.Empty Then
            folderPath = AcquireVocabularyDocumentsFolder() & "\Design Groups"
        End If
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage <> String.Empty Then
            Utilities.ShowWarningMessage("Failed to create the Design Groups folder in Vocabulary Worksheet Factory folder. Reason: " & errorMessage)
            Return String.Empty
        Else
            FormWorkspace.AppSettings.DesignObjectsFolder = folderPath
            Return folderPath '(it exists or has been created)
        End If

    End Function

    ''' <summary>
    ''' Same pattern as AcquireEpigraphsFolder for the Text folder, stored in FolderText.
    ''' </summary>
    Public Function AcquireTextFolder() As String

        Dim folderPath As String = FormWorkspace.AppSettings.FolderText
        If folderPath = String.Empty Then
            folderPath = AcquireVocabularyDocumentsFolder() & "\Text"
        End If
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage <> String.Empty Then
            Utilities.ShowWarningMessage("Failed to create the Text folder in Vocabulary Worksheet Factory folder. Reason: " & errorMessage)
            Return String.Empty
        Else
            FormWorkspace.AppSettings.FolderText = folderPath
            Return folderPath '(it exists or has been created)
        End If

    End Function

    ''' <summary>
    ''' Same selection as AcquireEpigraphsFilePath, trying Paragraph1.rtf before Paragraph2.rtf.
    ''' AcquireTextFolder runs once per candidate, so if the folder can't be created its warning can
    ''' appear twice.
    ''' </summary>
    Public Function AcquireTextFilePath() As String

        Dim filePath As String = FormWorkspace.AppSettings.CurrentTextFilePath
        If filePath = String.Empty Then
#Region "configure sample document filePath"
            'configure sample filePath
            filePath = AcquireTextFolder() & "\Paragraph1.rtf"
            If Not File.Exists(filePath) Then
                filePath = AcquireTextFolder() & "\Paragraph2.rtf"
            End If
            If Not File.Exists(filePath) Then
                Return String.Empty
            End If
#End Region
        End If
        If Not File.Exists(filePath) Then
            Return String.Empty
        Else
            FormWorkspace.AppSettings.CurrentTextFilePath = filePath
            Return filePath
        End If

    End Function

    ''' <summary>
    ''' Same pattern as AcquireEpigraphsFolder for the Word Lists folder, stored in FolderWordlists.
    ''' </summary>
    Public Function AcquireWordListsFolder() As String

        Dim folderPath As String = FormWorkspace.AppSettings.FolderWordlists
        If folderPath = String.Empty Then
            folderPath = AcquireVocabularyDocumentsFolder() & "\Word Lists"
        End If
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage <> String.Empty Then
            Utilities.ShowWarningMessage("Failed to create the Word Lists folder in Vocabulary Worksheet Factory folder. Reason: " & errorMessage)
            Return String.Empty
        Else
            FormWorkspace.AppSettings.FolderWordlists = folderPath
            Return folderPath '(it exists or has been created)
        End If

    End Function

    ''' <summary>
    ''' Same selection as AcquireEpigraphsFilePath, trying Sample List 1.vwl before Sample List
    ''' 2.vwl and saving the result in CurrentWordlistFilePath.
    ''' </summary>
    Public Function AcquireWordListFilePath() As String

        Dim filePath As String = FormWorkspace.AppSettings.CurrentWordlistFilePath
        If filePath = String.Empty Then
#Region "configure sample document filePath"
            'configure sample filePath
            filePath = AcquireWordListsFolder() & "\Sample List 1.vwl"
            If Not File.Exists(filePath) Then
                filePath = AcquireWordListsFolder() & "\Sample List 2.vwl"
            End If
            If Not File.Exists(filePath) Then
                Return String.Empty
            End If
#End Region
        End If
        If Not File.Exists(filePath) Then
            Return String.Empty
        Else
            FormWorkspace.AppSettings.CurrentWordlistFilePath = filePath
            Return filePath
        End If

    End Function

    ''' <summary>
    ''' Starts from the word lists folder as the import/export location. Once saved the two settings
    ''' are independent, so a later change to FolderWordlists does not move this one.
    ''' </summary>
    Public Function AcquireImportExportFolderWordLists() As String

        Dim folderPath As String = FormWorkspace.AppSettings.ImportExportFolderWordlists
        If folderPath = String.Empty Then
            folderPath = AcquireWordListsFolder()
            FormWorkspace.AppSettings.ImportExportFolderWordlists = folderPath
        End If
        Return folderPath

    End Function

    ''' <summary>
    ''' The text distiller folder also starts as the word lists folder and is saved separately after
    ''' the first call.
    ''' </summary>
    Public Function AcquireTextDistillerFolder() As String

        Dim folderPath As String = FormWorkspace.AppSettings.TextDistillerFolder
        If folderPath = String.Empty Then
            folderPath = AcquireWordListsFolder()
            FormWorkspace.AppSettings.TextDistillerFolder = folderPath
        End If
        Return folderPath

    End Function

    ''' <summary>
    ''' Same pattern as AcquireEpigraphsFolder for the Sentences folder, stored in FolderSentences.
    ''' </summary>
    Public Function AcquireSentencesFolder() As String

        Dim folderPath As String = FormWorkspace.AppSettings.FolderSentences
        If folderPath = String.Empty Then
            folderPath = AcquireVocabularyDocumentsFolder() & "\Sentences"
        End If
        Dim errorMessage As String = DirectoryExists(folderPath)
        If errorMessage <> String.Empty Then
            Utilities.ShowWarningMessage("Failed to create the Sentences folder in Vocabulary Worksheet Factory folder. Reason: " & errorMessage)
            Return String.Empty
        Else
            FormWorkspace.AppSettings.FolderSentences = folderPath
            Return folderPath '(it exists or has been created)
        End If

    End Function

    ''' <summary>
    ''' Import folder for sentences, copied once from AcquireSentencesFolder and saved; an empty
    ''' result is saved too, and the next call retries.
    ''' </summary>
    Public Function AcquireImportFolderSentences() As String

        Dim folderPath As String = FormWorkspace.AppSettings.ImportFolderSentences
        If folderPath = String.Empty Then
            folderPath = AcquireSentencesFolder()
            FormWorkspace.AppSettings.ImportFolderSentences = folderPath
        End If
        Return folderPath

    End Function

    ''' <summary>
    ''' Same selection as AcquireEpigraphsFilePath, trying Sentences 1.vsc before Sentences 2.vsc
    ''' and saving the result in CurrentSentencesFilePath.
    ''' </summary>
    Public Function AcquireSentencesFilePath() As String

        Dim filePath As String = FormWorkspace.AppSettings.CurrentSentencesFilePath
        If filePath = String.Empty Then
#Region "configure sample document filePath"
            'configure sample filePath
            filePath = AcquireSentencesFolder() & "\Sentences 1.vsc"
            If Not File.Exists(filePath) Then
                filePath = AcquireSentencesFolder() & "\Sentences 2.vsc"
            End If
            If Not File.Exists(filePath) Then
                Return String.Empty
            End If
#End Region
        End If
        If Not File.Exists(filePath) Then
            Return String.Empty
        Else
            FormWorkspace.AppSettings.CurrentSentencesFilePath = filePath
            Return filePath
        End If

    End Function

    ''' <summary>
    ''' Unlike the other folder functions this never creates the folder. Clipart must already exist
    ''' at the stored path or beside the executable; otherwise a warning is shown and String.Empty
    ''' is returned, leaving the setting unchanged.
    ''' </summary>
    Public Function AcquireClipartFolder() As String

        Dim folderPath As String = FormWorkspace.AppSettings.ClipartFolder
        If folderPath = String.Empty Then
            folderPath = Application.StartupPath & "\Clipart"
        End If
        If Not Directory.Exists(folderPath) Then
            Utilities.ShowWarningMessage("The clipart folder could not be located.")
            Return String.Empty
        Else
            FormWorkspace.AppSettings.ClipartFolder = folderPath
            Return folderPath '(it exists)
        End If

    End Function

    ''' <summary>
    ''' Copies bundled .vqr files from the install folder's Epigraphs subfolder into the user's
    ''' epigraphs folder and leaves files already there untouched. The source is checked first
    ''' because PlaceFiles would otherwise create an empty source folder through DirectoryExists.
    ''' </summary>
    Public Sub RefreshEpigraphsFolder()

        Dim destinationDir As String = AcquireEpigraphsFolder()
        Dim sourceDir As String = Application.StartupPath & "\Epigraphs"
        If Not Directory.Exists(sourceDir) Then
            '(we are running debug)
        Else
            PlaceFiles(sourceDir, destinationDir, ".vqr")
        End If

    End Sub

    ''' <summary>
    ''' Same as RefreshEpigraphsFolder for .vsc files in the Sentences subfolder.
    ''' </summary>
    Public Sub RefreshSentencesFolder()

        Dim destinationDir As String = AcquireSentencesFolder()
        Dim sourceDir As String = Application.StartupPath & "\Sentences"
        If Not Directory.Exists(sourceDir) Then
            '(we are running debug)
        Else
            PlaceFiles(sourceDir, destinationDir, ".vsc")
        End If

    End Sub

    ''' <summary>
    ''' Same as RefreshEpigraphsFolder for .rtf files in the Text subfolder.
    ''' </summary>
    Public Sub RefreshTextFolder()

        Dim destinationDir As String = AcquireTextFolder()
        Dim sourceDir As String = Application.StartupPath & "\Text"
        If Not Directory.Exists(sourceDir) Then
            '(we are running debug)
        Else
            PlaceFiles(sourceDir, destinationDir, ".rtf")
        End If

    End Sub

    ''' <summary>
    ''' Same as RefreshEpigraphsFolder for .vwl files in the Word Lists subfolder.
    ''' </summary>
    Public Sub RefreshWordListsFolder()

        Dim destinationDir As String = AcquireWordListsFolder()
        Dim sourceDir As String = Application.StartupPath & "\Word Lists"
        If Not Directory.Exists(sourceDir) Then
            '(we are running debug)
        Else
            PlaceFiles(sourceDir, destinationDir, ".vwl")
        End If

    End Sub

    ''' <summary>
    ''' Makes sure the folder exists rather than only testing for it. A missing directory is
    ''' created, along with any missing parents, and String.Empty is returned on success or the
    ''' exception message on failure. Callers therefore test for an empty string, not for True.
    ''' </summary>
    Public Function DirectoryExists(ByVal directoryPath As String) As String

        Dim errorMessage As String = String.Empty
        ' An existing folder skips creation and returns an empty message at once.
        If Not Directory.Exists(directoryPath) Then
            Try
                Directory.CreateDirectory(directoryPath)
            Catch ex As UnauthorizedAccessException
                ' Each handled exception is reduced to its message; exception types not listed
                ' here still reach the caller.
                errorMessage = ex.Message
            Catch ex As NotSupportedException
                errorMessage = ex.Message
            Catch ex As ArgumentNullException
                errorMessage = ex.Message
            Catch ex As ArgumentException
                errorMessage = ex.Message
            Catch ex As PathTooLongException
                errorMessage = ex.Message
            Catch ex As DirectoryNotFoundException
                errorMessage = ex.Message
            Catch ex As IOException
                errorMessage = ex.Message
            End Try
        End If
        Return errorMessage

    End Function

    ''' <summary>
    ''' Copies each file with the given extension from sourceDir to destinationDir, skipping names
    ''' already present so the user's copies are kept. Returns False only when either folder can't
    ''' be ensured. Failed copies are ignored, and the result is still True, as it is when the
    ''' source holds no matching files.
    ''' </summary>
    Public Function PlaceFiles(ByVal sourceDir As String, ByVal destinationDir As String, ByVal extension As String) As Boolean

        If DirectoryExists(sourceDir) <> String.Empty Then
            Return False
        End If
        If DirectoryExists(destinationDir) <> String.Empty Then
            Return False
        End If
        ' Returns bare file names, so each one is joined to both directories below.
        Dim fileNames() As String = FileUtilities.GetFileNames(sourceDir, extension)
        If fileNames IsNot Nothing Then
            If fileNames.Length > 0 Then
                '(yes, there's a wordlist or two to copy)
                Dim sourcePath As String
                Dim destinationPath As String
                For i As Integer = 0 To fileNames.Length - 1 Step 1
                    sourcePath = sourceDir & "\" & fileNames(i)
                    destinationPath = destinationDir & "\" & fileNames(i)
                    ' Existing destination files are never overwritten.
                    If Not File.Exists(destinationPath) Then
                        Try
                            File.Copy(sourcePath, destinationPath)
                        Catch ex As UnauthorizedAccessException
                        Catch ex As ArgumentNullException
                        Catch ex As ArgumentException
                        Catch ex As PathTooLongException
                        Catch ex As DirectoryNotFoundException
                        Catch ex As FileNotFoundException
                        Catch ex As IOException
                        Catch ex As NotSupportedException
                        End Try
                    End If
                Next
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Lists the names, not full paths, of files in directory whose Extension equals extension,
    ''' leading dot included. Returns Nothing both when the listing fails and when nothing matches,
    ''' so callers must treat Nothing as an empty result.
    ''' </summary>
    Public Function GetFileNames(ByVal directory As String, ByVal extension As String) As String()
        Dim myDirectoryInfo As New System.IO.DirectoryInfo(directory)
        Dim myFiles As System.IO.FileInfo() = Nothing
        Dim fileName As System.IO.FileInfo
        Dim count As Integer
        Dim filePaths() As String = Nothing
        Try
            ' Only the top level is listed; subfolders are not searched.
            myFiles = myDirectoryInfo.GetFiles()
        Catch ex As System.Security.SecurityException
            Return Nothing
        Catch ex As ArgumentNullException
            Return Nothing
        Catch ex As DirectoryNotFoundException
            Return Nothing
        End Try
        For Each fileName In myFiles
            If fileName.Extension = extension Then
                'This file has the requested extension
                ReDim Preserve filePaths(count)
                ' The name loses its last four characters and the extension is appended again. For
                ' "Sample List 1.vwl" this removes ".vwl" and puts it back, giving the same name.
                filePaths(count) = fileName.Name.Substring(0, fileName.Name.Length - 4) & extension
                count += 1
            End If
        Next
        Return filePaths
    End Function

    ''' <summary>
    ''' Opens filePath for writing, creating the file or truncating an existing one, and returns
    ''' Nothing on failure after an optional warning. The caller owns the stream and must close it.
    ''' FileShare.Write lets other handles open the file for writing, but not for reading, while it
    ''' is open.
    ''' </summary>
    Public Function OpenFileStreamWrite(ByVal filePath As String, ByVal allowErrorMessage As Boolean) As FileStream

        Dim outputStream As FileStream = Nothing
        Try
            Dim streamOpenError As String = String.Empty
            Try
                outputStream = New System.IO.FileStream(filePath, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.Write)
            Catch ex As ArgumentNullException
                streamOpenError = ex.Message
            Catch ex As ArgumentOutOfRangeException
                streamOpenError = ex.Message
            Catch ex As ArgumentException
                streamOpenError = ex.Message
            Catch ex As UnauthorizedAccessException
                streamOpenError = ex.Message
            Catch ex As NotSupportedException
                streamOpenError = ex.Message
            Catch ex As DirectoryNotFoundException
                streamOpenError = ex.Message
            Catch ex As PathTooLongException
                streamOpenError = ex.Message
            Catch ex As FileNotFoundException
                streamOpenError = ex.Message
            Catch ex As IOException
                streamOpenError = ex.Message
            End Try
            ' The message is shown only when allowErrorMessage is True; either way the caller sees
            ' Nothing as the result.
            If streamOpenError <> String.Empty Then
                If allowErrorMessage = True Then
                    Utilities.ShowWarningMessage("File cannot be saved. Reason: " & streamOpenError)
                End If
            End If
            Return outputStream
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Opens an existing file read-only and lets others read it at the same time, but not write to
    ''' it. A missing or inaccessible file gives Nothing and, when allowErrorMessage is True, a
    ''' warning.
    ''' </summary>
    Public Function OpenFileStreamReadOnly(ByVal filePath As String, ByVal allowErrorMessage As Boolean) As FileStream

        Dim outputStream As FileStream = Nothing
        Try
            Dim streamOpenError As String = String.Empty
            Try
                outputStream = System.IO.File.Open(filePath, FileMode.Open, FileAccess.Read, FileShare.Read)
            Catch ex As ArgumentNullException
                streamOpenError = ex.Message
            Catch ex As ArgumentOutOfRangeException
                streamOpenError = ex.Message
            Catch ex As ArgumentException
                streamOpenError = ex.Message
            Catch ex As UnauthorizedAccessException
                streamOpenError = ex.Message
            Catch ex As NotSupportedException
                streamOpenError = ex.Message
            Catch ex As DirectoryNotFoundException
                streamOpenError = ex.Message
            Catch ex As PathTooLongException
                streamOpenError = ex.Message
            Catch ex As FileNotFoundException
                streamOpenError = ex.Message
            Catch ex As IOException
                streamOpenError = ex.Message
            End Try
            If streamOpenError <> String.Empty Then
                If allowErrorMessage = True Then
                    Utilities.ShowWarningMessage("File cannot be opened. Reason: " & streamOpenError)
                End If
            End If
            Return outputStream
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Creates or overwrites filePath as UTF-8 text, since append is False, and returns the writer
    ''' or Nothing on failure. The caller must dispose it so buffered text is flushed.
    ''' </summary>
    Public Function OpenStreamWriter(ByVal filePath As String, ByVal allowErrorMessage As Boolean) As StreamWriter

        Dim writer As StreamWriter = Nothing
        Try
            Dim streamOpenError As String = String.Empty
            Try
                writer = New StreamWriter(filePath, False, System.Text.Encoding.UTF8)
            Catch ex As ArgumentNullException
                streamOpenError = ex.Message
            Catch ex As ArgumentOutOfRangeException
                streamOpenError = ex.Message
            Catch ex As ArgumentException
                streamOpenError = ex.Message
            Catch ex As NotSupportedException
                streamOpenError = ex.Message
            Catch ex As DirectoryNotFoundException
                streamOpenError = ex.Message
            Catch ex As FileNotFoundException
                streamOpenError = ex.Message
            Catch ex As PathTooLongException
                streamOpenError = ex.Message
            Catch ex As IOException
                streamOpenError = ex.Message
            Catch ex As UnauthorizedAccessException
                streamOpenError = ex.Message
            End Try
            If streamOpenError <> String.Empty Then
                If allowErrorMessage = True Then
                    Utilities.ShowWarningMessage("File cannot be accessed. Reason: " & streamOpenError)
                End If
            End If
            Return writer
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Opens filePath for text reading with the system default encoding. The True flag lets a byte
    ''' order mark override that encoding, so UTF-8 and UTF-16 files with a BOM decode correctly.
    ''' Returns Nothing on a handled failure; the caller disposes the reader.
    ''' </summary>
    Public Function OpenStreamReader(ByVal filePath As String, ByVal allowErrorMessage As Boolean) As StreamReader

        Dim reader As StreamReader = Nothing
        Dim line As String = String.Empty
        Dim textEncoding As System.Text.Encoding = Nothing
        Try
            Dim streamOpenError As String = String.Empty
            Try
                reader = New StreamReader(filePath, System.Text.Encoding.Default, True)
            Catch ex As ArgumentNullException
                streamOpenError = ex.Message
            Catch ex As ArgumentException
                streamOpenError = ex.Message
            Catch ex As NotSupportedException
                streamOpenError = ex.Message
            Catch ex As DirectoryNotFoundException
                streamOpenError = ex.Message
            Catch ex As FileNotFoundException
                streamOpenError = ex.Message
            Catch ex As IOException
                streamOpenError = ex.Message
            End Try
            If streamOpenError <> String.Empty Then
                If allowErrorMessage = True Then
                    Utilities.ShowWarningMessage("File cannot be opened. Reason: " & streamOpenError)
                End If
            End If
            Return reader
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Classifies a document by the version info that XmlUtilities.GetFileVersionInfo reads from
    ''' it. 0 means unreadable or from another application, 1 means a version string with no
    ''' application name, and any other result is a major version.
    ''' </summary>
    Public Function IsCompatibleDocumentFile(ByVal filePath As String) As Integer

        Dim fileInfo As FileVersionInfo = Nothing
        Try
            fileInfo = XmlUtilities.GetFileVersionInfo(filePath)
            If fileInfo Is Nothing Then
                Return 0
            End If
            ' Checked before the application name test, so a file with only a version string
            ' counts as version 1.
            If fileInfo.ApplicationName = String.Empty And fileInfo.Version <> String.Empty Then
                Return 1
            End If
            If fileInfo.ApplicationName.Contains("Vocabulary Worksheet Factory") Then
                If fileInfo.Version <> String.Empty Then
                    ' Only the first character of Version is read, so "5.2" gives 5; MajorVersion
                    ' is used when the string is empty.
                    Return CInt(fileInfo.Version.Substring(0, 1))
                Else
                    Return fileInfo.MajorVersion
                End If
            Else
                Return 0
            End If
        Finally
            If fileInfo IsNot Nothing Then
                fileInfo = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns filePath unchanged when it names an existing file, otherwise String.Empty. Nothing
    ''' is treated like an empty string here, because VB string comparison treats the two as equal.
    ''' </summary>
    Public Function VerifyFilePath(ByVal filePath As String) As String

        If filePath = String.Empty Then
            Return String.Empty
        Else
            If Not File.Exists(filePath) Then
                Return String.Empty
            Else
                Return filePath
            End If
        End If

    End Function

    ''' <summary>
    ''' Reads a text file into an epigraph collection, one item per non-empty line, in file order.
    ''' Returns Nothing with a warning when the file can't be opened or read or has only blank
    ''' lines. The Finally block disposes the reader on every path, including the early returns.
    ''' </summary>
    Public Function ImportEpigraphs(ByVal filePath As String) As MyCollections.TCollection(Of DesignElements.Epigraph)

        Dim reader As StreamReader = Nothing
        Dim line As String = String.Empty
        Dim lineCount As Integer
        Dim lines() As String = Nothing
        Try
            reader = FileUtilities.OpenStreamReader(filePath, True)
            If reader Is Nothing Then
                Utilities.ShowWarningMessage("File cannot be read.")
                Return Nothing
            Else
                ' The wait cursor signals a possibly long read and is not reset in this method.
                Cursor.Current = Cursors.WaitCursor
                ' ReadLine returns Nothing at end of file. Since VB's <> treats Nothing as equal
                ' to String.Empty, that final value is not stored, and the loop ends after it.
                Do
                    Try
                        line = reader.ReadLine
                        If line <> String.Empty Then
                            ' The array grows by one slot per kept line and keeps the earlier
                            ' lines, so lineCount always equals its length.
                            ReDim Preserve lines(lineCount)
                            lines(lineCount) = line
                            lineCount += 1
                        End If
                    Catch ex As IOException
                        Utilities.ShowWarningMessage("File cannot be read.")
                        Return Nothing
                    Catch ex As OutOfMemoryException
                    End Try
                Loop Until line Is Nothing
            End If
        Finally
            If reader IsNot Nothing Then
                reader.Dispose()
            End If
        End Try

        ' Nothing here means the file was empty or every line was blank.
        If lines Is Nothing Then
            Utilities.ShowWarningMessage("File has no readable data.")
            Return Nothing
        Else
            'configure collection from lines array...
            Dim items As MyCollections.TCollection(Of DesignElements.Epigraph) = New MyCollections.TCollection(Of DesignElements.Epigraph)()
            Dim item As DesignElements.Epigraph = Nothing
            Try
                For i As Integer = 0 To lineCount - 1 Step 1
                    If lines(i) <> String.Empty Then
                        item = New DesignElements.Epigraph()
                        item.Text = lines(i)
                        items.Add(item)
                    End If
                Next
                ' The caller receives the result of items.Clone, cast back to the typed
                ' collection.
                Return DirectCast(items.Clone, MyCollections.TCollection(Of DesignElements.Epigraph))
            Finally
            End Try
        End If

    End Function

    ''' <summary>
    ''' Same reading as ImportEpigraphs, but each non-empty line becomes an active Sentence whose
    ''' OriginalText is that line.
    ''' </summary>
    Public Function ImportSentences(ByVal filePath As String) As MyCollections.TCollection(Of Sentences.Sentence)

        Dim reader As StreamReader = Nothing
        Dim line As String = String.Empty
        Dim lineCount As Integer
        Dim lines() As String = Nothing
        Try
            reader = FileUtilities.OpenStreamReader(filePath, True)
            If reader Is Nothing Then
                Utilities.ShowWarningMessage("File cannot be read.")
                Return Nothing
            Else
                Cursor.Current = Cursors.WaitCursor
                Do
                    Try
                        line = reader.ReadLine
                        If line <> String.Empty Then
                            ReDim Preserve lines(lineCount)
                            lines(lineCount) = line
                            lineCount += 1
                        End If
                    Catch ex As IOException
                        Utilities.ShowWarningMessage("File cannot be read.")
                        Return Nothing
                    Catch ex As OutOfMemoryException
                    End Try
                Loop Until line Is Nothing
            End If
        Finally
            If reader IsNot Nothing Then
                reader.Dispose()
            End If
        End Try

        If lines Is Nothing Then
            Utilities.ShowWarningMessage("File has no readable data.")
            Return Nothing
        Else
            'configure collection from lines array...
            Dim items As MyCollections.TCollection(Of Sentences.Sentence) = New MyCollections.TCollection(Of Sentences.Sentence)()
            Dim item As Sentences.Sentence = Nothing
            Try
                For i As Integer = 0 To lineCount - 1 Step 1
                    If lines(i) <> String.Empty Then
                        item = New Sentences.Sentence()
                        item.IsActive = True
                        item.OriginalText = lines(i)
                        items.Add(item)
                    End If
                Next
                Return DirectCast(items.Clone, MyCollections.TCollection(Of Sentences.Sentence))
            Finally
            End Try
        End If

    End Function

    ''' <summary>
    ''' Returns the file size in kilobytes as a whole number, using Decimal.Round's default
    ''' round-half-to-even rule. For example 1536 bytes (1.5 KB) gives 2, 2560 bytes (2.5 KB) also
    ''' gives 2, and 512 bytes gives 0. Empty files and the caught failures return 0.
    ''' </summary>
    Public Function GetFileSize(ByVal filePath As String) As Decimal

        Dim info As FileInfo = Nothing
        Dim fileSize As Decimal = 0D
        Try
            info = My.Computer.FileSystem.GetFileInfo(filePath)
            If info.Length > 0 Then
                Dim actualNumber As Decimal = CDec(info.Length)
                fileSize = Decimal.Round(actualNumber / 1024D, 0)
            End If
        Catch ex As ArgumentNullException
        Catch ex As ArgumentException
        Catch ex As NotSupportedException
        Catch ex As PathTooLongException
        Catch ex As System.Security.SecurityException
        Catch ex As UnauthorizedAccessException
        End Try
        Return fileSize

    End Function

    ''' <summary>
    ''' Builds the path from fromPath to toPath through NativeMethods.PathRelativePathTo, giving it
    ''' each path's directory-or-file attribute. Both paths must exist, because GetPathAttribute
    ''' throws FileNotFoundException otherwise. A zero result from the call is reported as an
    ''' ArgumentException about the missing common prefix.
    ''' </summary>
    Public Function GetRelativePath(ByVal fromPath As String, ByVal toPath As String) As String

        Dim fromAttr As Integer = GetPathAttribute(fromPath)
        Dim toAttr As Integer = GetPathAttribute(toPath)
        ' A capacity of 260 matches the classic Windows MAX_PATH buffer that the native call
        ' writes into.
        Dim relativePath As New StringBuilder(260)
        If NativeMethods.PathRelativePathTo(relativePath, fromPath, fromAttr, toPath, toAttr) = 0 Then
            Throw New ArgumentException("Paths must have a common prefix")
        End If
        Return relativePath.ToString()

    End Function

    ''' <summary>
    ''' Directories are tested first, so a folder path gets the directory flag; a path that names
    ''' neither a folder nor a file throws.
    ''' </summary>
    Private Function GetPathAttribute(ByVal targetPath As String) As Integer
        Dim di As New DirectoryInfo(targetPath)
        If di.Exists Then
            Return FILE_ATTRIBUTE_DIRECTORY
        End If
        Dim fi As New FileInfo(targetPath)
        If fi.Exists Then
            Return FILE_ATTRIBUTE_NORMAL
        End If
        Throw New FileNotFoundException()
    End Function

End Module
