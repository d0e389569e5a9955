Imports Keyoti.RapidSpell
Imports System
Imports ZallaLor.VocabularyWF5.MyCollections
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports ZallaLor.VocabularyWF5.Properties
Imports ZallaLor.VocabularyWF5.Properties.Common
Imports System.ComponentModel

''' <summary>
''' Holds every user preference and saves it to, or loads it from, appsettings.xml in the
''' application data folder. Fields start at the defaults shown, and ReadProperties overwrites only
''' what the file supplies.
''' </summary>
Public Class MyApplicationSettings
    ''' <summary>
    ''' A fresh instance reports True here. So does one whose ReadProperties returned early because
    ''' the file was missing, could not be opened or failed to parse.
    ''' </summary>
    Private _InitialActivation As Boolean = True

    <Browsable(True)> _
   Public Property InitialActivation() As Boolean
        Get
            Return _InitialActivation
        End Get
        Set(ByVal Value As Boolean)
            _InitialActivation = Value
        End Set
    End Property

    ''' <summary>
    ''' Object-valued settings like this one must not be set to Nothing. WriteProperties and
    ''' ReadProperties call into them without checking, and the resulting exception is not one they
    ''' catch.
    ''' </summary>
    Private _AppWindowLocationSize As New WindowLocationSize
    ''' <summary>
    ''' The getter hands out the held instance itself, not a copy. Changes callers make through it
    ''' are what WriteProperties later saves under "AppWindowLocationSize", and what ReadProperties
    ''' fills in place on load.
    ''' </summary>
    Public Property AppWindowLocationSize() As WindowLocationSize
        Get
            Return _AppWindowLocationSize
        End Get
        Set(ByVal Value As WindowLocationSize)
            _AppWindowLocationSize = Value
        End Set
    End Property

    ''' <summary>
    ''' This editor position is saved and read under an element named after the property itself. The
    ''' epigraphs editor is different: its element name does not match its property.
    ''' </summary>
    Private _PictureEditorLocationSize As New EditorLocationSize
    Public Property PictureEditorLocationSize() As EditorLocationSize
        Get
            Return _PictureEditorLocationSize
        End Get
        Set(ByVal Value As EditorLocationSize)
            _PictureEditorLocationSize = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the instance that both WriteProperties and ReadProperties call into. A
    ''' replacement made before loading is the one that receives the saved position.
    ''' </summary>
    Private _EpigraphsEditorLocationSize As New EditorLocationSize
    Public Property EpigraphsEditorLocationSize() As EditorLocationSize
        Get
            Return _EpigraphsEditorLocationSize
        End Get
        Set(ByVal Value As EditorLocationSize)
            _EpigraphsEditorLocationSize = Value
        End Set
    End Property

    ''' <summary>
    ''' The cloze editor's window position and its ClozeEditorSettings are separate objects saved as
    ''' separate elements. Either can be replaced through its setter without affecting the other.
    ''' </summary>
    Private _ClozeEditorLocationSize As New EditorLocationSize
    Public Property ClozeEditorLocationSize() As EditorLocationSize
        Get
            Return _ClozeEditorLocationSize
        End Get
        Set(ByVal Value As EditorLocationSize)
            _ClozeEditorLocationSize = Value
        End Set
    End Property

    Private _SentencesEditorLocationSize As New EditorLocationSize
    Public Property SentencesEditorLocationSize() As EditorLocationSize
        Get
            Return _SentencesEditorLocationSize
        End Get
        Set(ByVal Value As EditorLocationSize)
            _SentencesEditorLocationSize = Value
        End Set
    End Property

    ''' <summary>
    ''' SentencesParserLocationSize uses the same type as the sentences editor but holds its own
    ''' instance and its own element name. The parser window and the sentences editor therefore keep
    ''' independent positions and sizes.
    ''' </summary>
    Private _SentencesParserLocationSize As New EditorLocationSize
    Public Property SentencesParserLocationSize() As EditorLocationSize
        Get
            Return _SentencesParserLocationSize
        End Get
        Set(ByVal Value As EditorLocationSize)
            _SentencesParserLocationSize = Value
        End Set
    End Property

    Private _WordlistEditorLocationSize As New EditorLocationSize
    Public Property WordlistEditorLocationSize() As EditorLocationSize
        Get
            Return _WordlistEditorLocationSize
        End Get
        Set(ByVal Value As EditorLocationSize)
            _WordlistEditorLocationSize = Value
        End Set
    End Property

    Private _TextEditorLocationSize As New EditorLocationSize
    Public Property TextEditorLocationSize() As EditorLocationSize
        Get
            Return _TextEditorLocationSize
        End Get
        Set(ByVal Value As EditorLocationSize)
            _TextEditorLocationSize = Value
        End Set
    End Property

    ''' <summary>
    ''' ClozeEditorSettings is written and read under an element of the same name. It is saved just
    ''' after PrintSettings and before the epigraphs editor position.
    ''' </summary>
    Private _ClozeEditorSettings As New ClozeEditorSettings
    Public Property ClozeEditorSettings() As ClozeEditorSettings
        Get
            Return _ClozeEditorSettings
        End Get
        Set(ByVal Value As ClozeEditorSettings)
            _ClozeEditorSettings = Value
        End Set
    End Property


    ''' <summary>
    ''' The write and read calls both pass "ImportWordListColumnSettings" as the element name.
    ''' Renaming the element on only one side would stop the saved column choices from loading.
    ''' </summary>
    Private _ImportWordListColumnSettings As New ImportWordListColumnSettings
    Public Property ImportWordListColumnSettings() As ImportWordListColumnSettings
        Get
            Return _ImportWordListColumnSettings
        End Get
        Set(ByVal Value As ImportWordListColumnSettings)
            _ImportWordListColumnSettings = Value
        End Set
    End Property

    ''' <summary>
    ''' MyBackgroundProperties is written and read without an element name, so the name comes from
    ''' its own methods. It is separate from the integer SelectedBackground, which has no dedicated
    ''' call in WriteProperties.
    ''' </summary>
    Private _MyBackgroundProperties As New BackgroundProperties
    Public Property MyBackgroundProperties() As BackgroundProperties
        Get
            Return _MyBackgroundProperties
        End Get
        Set(ByVal Value As BackgroundProperties)
            _MyBackgroundProperties = Value
        End Set
    End Property

    ''' <summary>
    ''' The constructor gives this object a clone of the document font through MyFont. An instance
    ''' assigned through this setter afterwards does not receive that font from this class.
    ''' </summary>
    Private _Numbering As New NumberingProperties
    Public Property Numbering() As NumberingProperties
        Get
            Return _Numbering
        End Get
        Set(ByVal Value As NumberingProperties)
            _Numbering = Value
        End Set
    End Property

    ''' <summary>
    ''' AppScreen and QuickAccessLayout start as zero-length strings rather than Nothing. String
    ''' methods can therefore be called on them before any load without a null check.
    ''' </summary>
    Private _AppScreen As String = String.Empty
    <Browsable(True)> _
   Public Property AppScreen() As String
        Get
            Return _AppScreen
        End Get
        Set(ByVal Value As String)
            _AppScreen = Value
        End Set
    End Property

    Private _QuickAccessLayout As String = String.Empty
    <Browsable(True)> _
   Public Property QuickAccessLayout() As String
        Get
            Return _QuickAccessLayout
        End Get
        Set(ByVal Value As String)
            _QuickAccessLayout = Value
        End Set
    End Property


    ''' <summary>
    ''' Starts at 250, which is 100 less than BarOptionsWidth. Neither setter checks a range, so
    ''' zero or negative widths are stored exactly as given.
    ''' </summary>
    Private _BarItemsWidth As Integer = 250
    <Browsable(True)> _
   Public Property BarItemsWidth() As Integer
        Get
            Return _BarItemsWidth
        End Get
        Set(ByVal Value As Integer)
            _BarItemsWidth = Value
        End Set
    End Property


    Private _BarOptionsWidth As Integer = 350
    <Browsable(True)> _
   Public Property BarOptionsWidth() As Integer
        Get
            Return _BarOptionsWidth
        End Get
        Set(ByVal Value As Integer)
            _BarOptionsWidth = Value
        End Set
    End Property


    ''' <summary>
    ''' The setter stores any string unchanged. This class never checks that the folder exists, and
    ''' never adds or strips a trailing separator.
    ''' </summary>
    Private _DocumentsFolder As String = String.Empty
    <Browsable(True)> _
   Public Property DocumentsFolder() As String
        Get
            Return _DocumentsFolder
        End Get
        Set(ByVal Value As String)
            _DocumentsFolder = Value
        End Set
    End Property

    ''' <summary>
    ''' TextEditorZoom starts at 100 and DocumentZoom at 70. They are independent fields, so
    ''' changing one never moves the other.
    ''' </summary>
    Private _TextEditorZoom As Integer = 100
    <Browsable(True)> _
   Public Property TextEditorZoom() As Integer
        Get
            Return _TextEditorZoom
        End Get
        Set(ByVal Value As Integer)
            _TextEditorZoom = Value
        End Set
    End Property


    Private _TemplatesFolder As String = String.Empty
    <Browsable(True)> _
   Public Property TemplatesFolder() As String
        Get
            Return _TemplatesFolder
        End Get
        Set(ByVal Value As String)
            _TemplatesFolder = Value
        End Set
    End Property

    Private _DesignObjectsFolder As String = String.Empty
    <Browsable(True)> _
   Public Property DesignObjectsFolder() As String
        Get
            Return _DesignObjectsFolder
        End Get
        Set(ByVal Value As String)
            _DesignObjectsFolder = Value
        End Set
    End Property


    ''' <summary>
    ''' ActivityFolders is an object setting with its own write and read calls under
    ''' "ActivityFolders". It comes right after the epigraphs editor position in both sequences.
    ''' </summary>
    Private _ActivityFolders As New TreeViewFolders
    Public Property ActivityFolders() As TreeViewFolders
        Get
            Return _ActivityFolders
        End Get
        Set(ByVal Value As TreeViewFolders)
            _ActivityFolders = Value
        End Set
    End Property


    Private _DataFolder As String = String.Empty
    <Browsable(True)> _
   Public Property DataFolder() As String
        Get
            Return _DataFolder
        End Get
        Set(ByVal Value As String)
            _DataFolder = Value
        End Set
    End Property


    ''' <summary>
    ''' The current-file paths are stored as plain strings. The setters do not check that the file
    ''' exists, so a path to a moved or deleted file stays here until it is overwritten.
    ''' </summary>
    Private _CurrentSentencesFilePath As String = String.Empty
    <Browsable(True)> _
   Public Property CurrentSentencesFilePath() As String
        Get
            Return _CurrentSentencesFilePath
        End Get
        Set(ByVal Value As String)
            _CurrentSentencesFilePath = Value
        End Set
    End Property

    Private _CurrentWordlistFilePath As String = String.Empty
    <Browsable(True)> _
   Public Property CurrentWordlistFilePath() As String
        Get
            Return _CurrentWordlistFilePath
        End Get
        Set(ByVal Value As String)
            _CurrentWordlistFilePath = Value
        End Set
    End Property

    ''' <summary>
    ''' Where Check for Updates reads the latest version, and where error reports are sent.
    ''' </summary>
    Private _UpdateVersionUrl As String = "http://www.vendor.example/common/versions/vocabularyworksheetfactory.txt"
    ''' <summary>
    ''' The setter neither parses nor checks the address. Whatever string is assigned is held as is
    ''' and goes out with the next WriteProperties call.
    ''' </summary>
    <Browsable(True)> _
   Public Property UpdateVersionUrl() As String
        Get
            Return _UpdateVersionUrl
        End Get
        Set(ByVal Value As String)
            _UpdateVersionUrl = Value
        End Set
    End Property

    ''' <summary>
    ''' BugReportUrl is a separate field from UpdateVersionUrl. Assigning one leaves the other's
    ''' address unchanged.
    ''' </summary>
    Private _BugReportUrl As String = "http://www.company.example/fogbugz/scoutSubmit.asp"
    <Browsable(True)> _
   Public Property BugReportUrl() As String
        Get
            Return _BugReportUrl
        End Get
        Set(ByVal Value As String)
            _BugReportUrl = Value
        End Set
    End Property

    Private _FolderEpigraphs As String = String.Empty
    <Browsable(True)> _
   Public Property FolderEpigraphs() As String
        Get
            Return _FolderEpigraphs
        End Get
        Set(ByVal Value As String)
            _FolderEpigraphs = Value
        End Set
    End Property

    Private _CurrentEpigraphsFilePath As String = String.Empty
    <Browsable(True)> _
   Public Property CurrentEpigraphsFilePath() As String
        Get
            Return _CurrentEpigraphsFilePath
        End Get
        Set(ByVal Value As String)
            _CurrentEpigraphsFilePath = Value
        End Set
    End Property

    Private _CurrentTextFilePath As String = String.Empty
    <Browsable(True)> _
   Public Property CurrentTextFilePath() As String
        Get
            Return _CurrentTextFilePath
        End Get
        Set(ByVal Value As String)
            _CurrentTextFilePath = Value
        End Set
    End Property


    Private _FolderText As String = String.Empty
    <Browsable(True)> _
   Public Property FolderText() As String
        Get
            Return _FolderText
        End Get
        Set(ByVal Value As String)
            _FolderText = Value
        End Set
    End Property

    Private _FolderWordlists As String = String.Empty
    <Browsable(True)> _
   Public Property FolderWordlists() As String
        Get
            Return _FolderWordlists
        End Get
        Set(ByVal Value As String)
            _FolderWordlists = Value
        End Set
    End Property

    ''' <summary>
    ''' ImportExportFolderWordlists is kept apart from FolderWordlists. Setting one folder never
    ''' changes the other.
    ''' </summary>
    Private _ImportExportFolderWordlists As String = String.Empty
    <Browsable(True)> _
   Public Property ImportExportFolderWordlists() As String
        Get
            Return _ImportExportFolderWordlists
        End Get
        Set(ByVal Value As String)
            _ImportExportFolderWordlists = Value
        End Set
    End Property


    Private _ImportFolderEpigraphs As String = String.Empty
    <Browsable(True)> _
   Public Property ImportFolderEpigraphs() As String
        Get
            Return _ImportFolderEpigraphs
        End Get
        Set(ByVal Value As String)
            _ImportFolderEpigraphs = Value
        End Set
    End Property

    Private _FolderSentences As String = String.Empty
    <Browsable(True)> _
   Public Property FolderSentences() As String
        Get
            Return _FolderSentences
        End Get
        Set(ByVal Value As String)
            _FolderSentences = Value
        End Set
    End Property

    Private _ImportFolderSentences As String = String.Empty
    <Browsable(True)> _
   Public Property ImportFolderSentences() As String
        Get
            Return _ImportFolderSentences
        End Get
        Set(ByVal Value As String)
            _ImportFolderSentences = Value
        End Set
    End Property

    Private _TextDistillerFolder As String = String.Empty
    <Browsable(True)> _
   Public Property TextDistillerFolder() As String
        Get
            Return _TextDistillerFolder
        End Get
        Set(ByVal Value As String)
            _TextDistillerFolder = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only, so ReadProperties fills this same collection and callers cannot swap it for
    ''' another instance.
    ''' </summary>
    Private _recentDocuments As New TCollection(Of RecentDocument)
    ''' <summary>
    ''' Saved with WriteXml under "RecentDocuments". Reloaded with ReadXml into this same
    ''' collection, together with the entry name "RecentDocument".
    ''' </summary>
    Public ReadOnly Property RecentDocuments() As TCollection(Of RecentDocument)
        Get
            Return _recentDocuments
        End Get
    End Property

    Private _recentWordLists As New TCollection(Of RecentWordList)
    Public ReadOnly Property RecentWordLists() As TCollection(Of RecentWordList)
        Get
            Return _recentWordLists
        End Get
    End Property

    Private _recentSentenceCollections As New TCollection(Of RecentSentenceCollection)
    Public ReadOnly Property RecentSentenceCollections() As TCollection(Of RecentSentenceCollection)
        Get
            Return _recentSentenceCollections
        End Get
    End Property

    ''' <summary>
    ''' Each of the four recent-file lists is a separate TCollection. They are written and read one
    ''' after another, in the same order in both methods.
    ''' </summary>
    Private _recentTextFiles As New TCollection(Of RecentTextFile)
    Public ReadOnly Property RecentTextFiles() As TCollection(Of RecentTextFile)
        Get
            Return _recentTextFiles
        End Get
    End Property

    ''' <summary>
    ''' Evaluated when the instance is created, from the folder the executable started in, and
    ''' replaced by the saved value on load.
    ''' </summary>
    Private _ClipartFolder As String = Application.StartupPath + "\Clipart"
    ''' <summary>
    ''' Application.StartupPath has no trailing separator, so a single backslash is added before the
    ''' folder name. For example, a startup folder X gives X\Clipart.
    ''' </summary>
    <Browsable(True)> _
   Public Property ClipartFolder() As String
        Get
            Return _ClipartFolder
        End Get
        Set(ByVal Value As String)
            _ClipartFolder = Value
        End Set
    End Property

    ''' <summary>
    ''' DefaultImageImportSize starts at 800. The setter accepts any integer, including zero or a
    ''' negative number.
    ''' </summary>
    Private _DefaultImageImportSize As Integer = 800
    <Browsable(True)> _
   Public Property DefaultImageImportSize() As Integer
        Get
            Return _DefaultImageImportSize
        End Get
        Set(ByVal Value As Integer)
            _DefaultImageImportSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 70, below the text editor's 100. The two zoom settings are stored independently.
    ''' </summary>
    Private _DocumentZoom As Integer = 70
    <Browsable(True)> _
   Public Property DocumentZoom() As Integer
        Get
            Return _DocumentZoom
        End Get
        Set(ByVal Value As Integer)
            _DocumentZoom = Value
        End Set
    End Property


    ''' <summary>
    ''' AutoSpellchecker and AutoDictionary have no initializer, so they start False until a value
    ''' is assigned or loaded.
    ''' </summary>
    Private _AutoSpellchecker As Boolean
    <Browsable(True)> _
   Public Property AutoSpellchecker() As Boolean
        Get
            Return _AutoSpellchecker
        End Get
        Set(ByVal Value As Boolean)
            _AutoSpellchecker = Value
        End Set
    End Property

    Private _AutoDictionary As Boolean
    <Browsable(True)> _
   Public Property AutoDictionary() As Boolean
        Get
            Return _AutoDictionary
        End Get
        Set(ByVal Value As Boolean)
            _AutoDictionary = Value
        End Set
    End Property


    ''' <summary>
    ''' The write call passes no element name, but ReadProperties looks this object up under
    ''' "PrintMenuSettings". The element this object writes must carry that name for it to load.
    ''' </summary>
    Private _MyPrintDialogSettings As New PrintMenuSettings
    Public Property MyPrintDialogSettings() As PrintMenuSettings
        Get
            Return _MyPrintDialogSettings
        End Get
        Set(ByVal Value As PrintMenuSettings)
            _MyPrintDialogSettings = Value
        End Set
    End Property

    ''' <summary>
    ''' BackupInterval starts at 2. Like the other integers here, the setter applies no range, so
    ''' zero or a negative number is stored as given.
    ''' </summary>
    Private _BackupInterval As Integer = 2
    <Browsable(True)> _
   Public Property BackupInterval() As Integer
        Get
            Return _BackupInterval
        End Get
        Set(ByVal Value As Integer)
            _BackupInterval = Value
        End Set
    End Property

    Private _PrintSettings As New PrintSettings
    Public Property PrintSettings() As PrintSettings
        Get
            Return _PrintSettings
        End Get
        Set(ByVal Value As PrintSettings)
            _PrintSettings = Value
        End Set
    End Property

    ''' <summary>
    ''' GlobalPrintSettingsActive has no initializer and starts False. It is a separate flag from
    ''' the PrintSettings object above.
    ''' </summary>
    Private _GlobalPrintSettingsActive As Boolean
    Public Property GlobalPrintSettingsActive() As Boolean
        Get
            Return _GlobalPrintSettingsActive
        End Get
        Set(ByVal Value As Boolean)
            _GlobalPrintSettingsActive = Value
        End Set
    End Property

    ''' <summary>
    ''' The header and footer objects are written and read without element names, one straight after
    ''' the other, header first.
    ''' </summary>
    Private _DefaultDocumentHeaderProperties As New DocumentHeaderProperties
    Public Property DefaultDocumentHeaderProperties() As DocumentHeaderProperties
        Get
            Return _DefaultDocumentHeaderProperties
        End Get
        Set(ByVal Value As DocumentHeaderProperties)
            _DefaultDocumentHeaderProperties = Value
        End Set
    End Property

    Private _DefaultDocumentFooterProperties As New DocumentFooterProperties
    Public Property DefaultDocumentFooterProperties() As DocumentFooterProperties
        Get
            Return _DefaultDocumentFooterProperties
        End Get
        Set(ByVal Value As DocumentFooterProperties)
            _DefaultDocumentFooterProperties = Value
        End Set
    End Property

    ''' <summary>
    ''' InterfaceTheme holds a theme name as text, starting at "Blue". SelectedTheme is a separate
    ''' integer starting at 0, and this class does not keep the two in step.
    ''' </summary>
    Private _InterfaceTheme As String = "Blue"
    <Browsable(True)> _
   Public Property InterfaceTheme() As String
        Get
            Return _InterfaceTheme
        End Get
        Set(ByVal Value As String)
            _InterfaceTheme = Value
        End Set
    End Property

    Private _SpellingDictionaryName As String = "English (U.S.)"
    <Browsable(True)> _
   Public Property SpellingDictionaryName() As String
        Get
            Return _SpellingDictionaryName
        End Get
        Set(ByVal Value As String)
            _SpellingDictionaryName = Value
        End Set
    End Property


    ''' <summary>
    ''' CustomTextEditorAutoSpell and TextEditorAutoSpell are independent flags. Both start False.
    ''' </summary>
    Private _CustomTextEditorAutoSpell As Boolean
    <Browsable(True)> _
   Public Property CustomTextEditorAutoSpell() As Boolean
        Get
            Return _CustomTextEditorAutoSpell
        End Get
        Set(ByVal Value As Boolean)
            _CustomTextEditorAutoSpell = Value
        End Set
    End Property


    ''' <summary>
    ''' Alphabet, LangScript and NumberingScript all default to the same 26 lowercase letters, and
    ''' each can be changed on its own.
    ''' </summary>
    Private _Alphabet As String = "abcdefghijklmnopqrstuvwxyz"
    <Browsable(True)> _
   Public Property Alphabet() As String
        Get
            Return _Alphabet
        End Get
        Set(ByVal Value As String)
            _Alphabet = Value
        End Set
    End Property

    Private _LangScript As String = "abcdefghijklmnopqrstuvwxyz"
    <Browsable(True)> _
   Public Property LangScript() As String
        Get
            Return _LangScript
        End Get
        Set(ByVal Value As String)
            _LangScript = Value
        End Set
    End Property

    Private _NumberingScript As String = "abcdefghijklmnopqrstuvwxyz"
    <Browsable(True)> _
   Public Property NumberingScript() As String
        Get
            Return _NumberingScript
        End Get
        Set(ByVal Value As String)
            _NumberingScript = Value
        End Set
    End Property

    ''' <summary>
    ''' The display names start as "English", matching the default letter strings. Assigning a new
    ''' Alphabet, LangScript or NumberingScript does not update its name here.
    ''' </summary>
    Private _AlphabetName As String = "English"
    <Browsable(True)> _
   Public Property AlphabetName() As String
        Get
            Return _AlphabetName
        End Get
        Set(ByVal Value As String)
            _AlphabetName = Value
        End Set
    End Property

    Private _LangScriptName As String = "English"
    <Browsable(True)> _
   Public Property LangScriptName() As String
        Get
            Return _LangScriptName
        End Get
        Set(ByVal Value As String)
            _LangScriptName = Value
        End Set
    End Property

    Private _NumberingScriptName As String = "English"
    <Browsable(True)> _
   Public Property NumberingScriptName() As String
        Get
            Return _NumberingScriptName
        End Get
        Set(ByVal Value As String)
            _NumberingScriptName = Value
        End Set
    End Property

    ''' <summary>
    ''' The custom scripts and alphabets start empty until the user defines them.
    ''' </summary>
    Private _CustomScript As String = String.Empty
    <Browsable(True)> _
   Public Property CustomScript() As String
        Get
            Return _CustomScript
        End Get
        Set(ByVal Value As String)
            _CustomScript = Value
        End Set
    End Property

    ''' <summary>
    ''' The numbered custom scripts, numbering scripts and alphabets are independent slots. Filling
    ''' slot 2 does not require or change slot 1.
    ''' </summary>
    Private _CustomScript2 As String = String.Empty
    <Browsable(True)> _
   Public Property CustomScript2() As String
        Get
            Return _CustomScript2
        End Get
        Set(ByVal Value As String)
            _CustomScript2 = Value
        End Set
    End Property

    Private _CustomScript3 As String = String.Empty
    <Browsable(True)> _
   Public Property CustomScript3() As String
        Get
            Return _CustomScript3
        End Get
        Set(ByVal Value As String)
            _CustomScript3 = Value
        End Set
    End Property

    Private _CustomNumberingScript As String = String.Empty
    <Browsable(True)> _
   Public Property CustomNumberingScript() As String
        Get
            Return _CustomNumberingScript
        End Get
        Set(ByVal Value As String)
            _CustomNumberingScript = Value
        End Set
    End Property

    Private _CustomNumberingScript2 As String = String.Empty
    <Browsable(True)> _
   Public Property CustomNumberingScript2() As String
        Get
            Return _CustomNumberingScript2
        End Get
        Set(ByVal Value As String)
            _CustomNumberingScript2 = Value
        End Set
    End Property

    Private _CustomNumberingScript3 As String = String.Empty
    <Browsable(True)> _
   Public Property CustomNumberingScript3() As String
        Get
            Return _CustomNumberingScript3
        End Get
        Set(ByVal Value As String)
            _CustomNumberingScript3 = Value
        End Set
    End Property

    Private _CustomAlphabet As String = String.Empty
    <Browsable(True)> _
   Public Property CustomAlphabet() As String
        Get
            Return _CustomAlphabet
        End Get
        Set(ByVal Value As String)
            _CustomAlphabet = Value
        End Set
    End Property

    Private _CustomAlphabet2 As String = String.Empty
    <Browsable(True)> _
   Public Property CustomAlphabet2() As String
        Get
            Return _CustomAlphabet2
        End Get
        Set(ByVal Value As String)
            _CustomAlphabet2 = Value
        End Set
    End Property

    Private _CustomAlphabet3 As String = String.Empty
    <Browsable(True)> _
   Public Property CustomAlphabet3() As String
        Get
            Return _CustomAlphabet3
        End Get
        Set(ByVal Value As String)
            _CustomAlphabet3 = Value
        End Set
    End Property

    Private _TextEditorAutoSpell As Boolean
    <Browsable(True)> _
   Public Property TextEditorAutoSpell() As Boolean
        Get
            Return _TextEditorAutoSpell
        End Get
        Set(ByVal Value As Boolean)
            _TextEditorAutoSpell = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only like the recent-file lists. Loading and AddDefaultBadWords both work on this
    ''' single instance.
    ''' </summary>
    Private _badWordlist As New BadWordCollection
    ''' <summary>
    ''' The instance AddDefaultBadWords adds to is the one WriteProperties saves and ReadProperties
    ''' fills.
    ''' </summary>
    Public ReadOnly Property BadWordlist() As BadWordCollection
        Get
            Return _badWordlist
        End Get
    End Property

    ''' <summary>
    ''' MagicDistillerMinChars starts at 3, and the setter accepts any integer.
    ''' </summary>
    Private _MagicDistillerMinChars As Integer = 3
    <Browsable(True)> _
   Public Property MagicDistillerMinChars() As Integer
        Get
            Return _MagicDistillerMinChars
        End Get
        Set(ByVal Value As Integer)
            _MagicDistillerMinChars = Value
        End Set
    End Property

    ''' <summary>
    ''' DelimiterIndex has no initializer, so it starts at 0.
    ''' </summary>
    Private _DelimiterIndex As Integer
    <Browsable(True)> _
   Public Property DelimiterIndex() As Integer
        Get
            Return _DelimiterIndex
        End Get
        Set(ByVal Value As Integer)
            _DelimiterIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' The font, color and line-format activations are three separate DocumentActivations
    ''' instances. Each is saved under its own element name, in that order.
    ''' </summary>
    Private _MyFontActivations As New DocumentActivations
    Public Property MyFontActivations() As DocumentActivations
        Get
            Return _MyFontActivations
        End Get
        Set(ByVal Value As DocumentActivations)
            _MyFontActivations = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by the constructor rather than here, because the fonts are derived from one another.
    ''' </summary>
    Private _DefaultEditorFont As Font
    ''' <summary>
    ''' The setter stores the Font reference as given, without cloning. The caller and this object
    ''' then share one Font, so disposing it elsewhere also affects this setting.
    ''' </summary>
    <Browsable(True)> _
   Public Property DefaultEditorFont() As Font
        Get
            Return _DefaultEditorFont
        End Get
        Set(ByVal Value As Font)
            _DefaultEditorFont = Value
        End Set
    End Property

    ''' <summary>
    ''' The constructor derives most other default fonts from this one. Assigning a new document
    ''' font later does not update the fonts already derived from it.
    ''' </summary>
    Private _DefaultDocumentFont As Font
    <Browsable(True)> _
   Public Property DefaultDocumentFont() As Font
        Get
            Return _DefaultDocumentFont
        End Get
        Set(ByVal Value As Font)
            _DefaultDocumentFont = Value
        End Set
    End Property

    Private _DefaultWordBanksFont As Font
    <Browsable(True)> _
   Public Property DefaultWordBanksFont() As Font
        Get
            Return _DefaultWordBanksFont
        End Get
        Set(ByVal Value As Font)
            _DefaultWordBanksFont = Value
        End Set
    End Property

    Private _DefaultAnswerBanksFont As Font
    <Browsable(True)> _
   Public Property DefaultAnswerBanksFont() As Font
        Get
            Return _DefaultAnswerBanksFont
        End Get
        Set(ByVal Value As Font)
            _DefaultAnswerBanksFont = Value
        End Set
    End Property

    Private _DefaultCluesFont As Font
    <Browsable(True)> _
   Public Property DefaultCluesFont() As Font
        Get
            Return _DefaultCluesFont
        End Get
        Set(ByVal Value As Font)
            _DefaultCluesFont = Value
        End Set
    End Property

    Private _DefaultActivitiesFont As Font
    <Browsable(True)> _
   Public Property DefaultActivitiesFont() As Font
        Get
            Return _DefaultActivitiesFont
        End Get
        Set(ByVal Value As Font)
            _DefaultActivitiesFont = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike most of the font defaults, this one is not a clone of the document font. The
    ''' constructor builds it as a new italic Font of the same family and size.
    ''' </summary>
    Private _DefaultInstructionsFont As Font
    <Browsable(True)> _
   Public Property DefaultInstructionsFont() As Font
        Get
            Return _DefaultInstructionsFont
        End Get
        Set(ByVal Value As Font)
            _DefaultInstructionsFont = Value
        End Set
    End Property

    Private _DefaultTextBlocksFont As Font
    <Browsable(True)> _
   Public Property DefaultTextBlocksFont() As Font
        Get
            Return _DefaultTextBlocksFont
        End Get
        Set(ByVal Value As Font)
            _DefaultTextBlocksFont = Value
        End Set
    End Property


    Private _DefaultTitlesFont As Font
    <Browsable(True)> _
   Public Property DefaultTitlesFont() As Font
        Get
            Return _DefaultTitlesFont
        End Get
        Set(ByVal Value As Font)
            _DefaultTitlesFont = Value
        End Set
    End Property


    Private _DefaultAlphabetFont As Font
    <Browsable(True)> _
   Public Property DefaultAlphabetFont() As Font
        Get
            Return _DefaultAlphabetFont
        End Get
        Set(ByVal Value As Font)
            _DefaultAlphabetFont = Value
        End Set
    End Property


    Private _DefaultEpigraphsFont As Font
    <Browsable(True)> _
   Public Property DefaultEpigraphsFont() As Font
        Get
            Return _DefaultEpigraphsFont
        End Get
        Set(ByVal Value As Font)
            _DefaultEpigraphsFont = Value
        End Set
    End Property


    Private _DefaultTitleGroupFont As Font
    <Browsable(True)> _
   Public Property DefaultTitleGroupFont() As Font
        Get
            Return _DefaultTitleGroupFont
        End Get
        Set(ByVal Value As Font)
            _DefaultTitleGroupFont = Value
        End Set
    End Property

    ''' <summary>
    ''' MyColorActivations is saved under "ColorActivations", after the font activations and before
    ''' the line-format activations.
    ''' </summary>
    Private _MyColorActivations As New DocumentActivations
    Public Property MyColorActivations() As DocumentActivations
        Get
            Return _MyColorActivations
        End Get
        Set(ByVal Value As DocumentActivations)
            _MyColorActivations = Value
        End Set
    End Property

    Private _MyLineFormatActivations As New DocumentActivations
    Public Property MyLineFormatActivations() As DocumentActivations
        Get
            Return _MyLineFormatActivations
        End Get
        Set(ByVal Value As DocumentActivations)
            _MyLineFormatActivations = Value
        End Set
    End Property

    ''' <summary>
    ''' Color is a value type, so assigning it copies it and no cloning is needed, unlike the fonts.
    ''' </summary>
    Private _DefaultDocumentColor As Color = System.Drawing.Color.Black
    <Browsable(True)> _
   Public Property DefaultDocumentColor() As Color
        Get
            Return _DefaultDocumentColor
        End Get
        Set(ByVal Value As Color)
            _DefaultDocumentColor = Value
        End Set
    End Property

    ''' <summary>
    ''' DefaultKeyColor starts Red. The other color defaults here start Black.
    ''' </summary>
    Private _DefaultKeyColor As Color = System.Drawing.Color.Red
    <Browsable(True)> _
   Public Property DefaultKeyColor() As Color
        Get
            Return _DefaultKeyColor
        End Get
        Set(ByVal Value As Color)
            _DefaultKeyColor = Value
        End Set
    End Property

    Private _DefaultWordBanksColor As Color = System.Drawing.Color.Black
    <Browsable(True)> _
   Public Property DefaultWordBanksColor() As Color
        Get
            Return _DefaultWordBanksColor
        End Get
        Set(ByVal Value As Color)
            _DefaultWordBanksColor = Value
        End Set
    End Property

    Private _DefaultAnswerBanksColor As Color = System.Drawing.Color.Black
    <Browsable(True)> _
   Public Property DefaultAnswerBanksColor() As Color
        Get
            Return _DefaultAnswerBanksColor
        End Get
        Set(ByVal Value As Color)
            _DefaultAnswerBanksColor = Value
        End Set
    End Property

    Private _DefaultCluesColor As Color = System.Drawing.Color.Black
    <Browsable(True)> _
   Public Property DefaultCluesColor() As Color
        Get
            Return _DefaultCluesColor
        End Get
        Set(ByVal Value As Color)
            _DefaultCluesColor = Value
        End Set
    End Property

    Private _DefaultActivitiesColor As Color = System.Drawing.Color.Black
    <Browsable(True)> _
   Public Property DefaultActivitiesColor() As Color
        Get
            Return _DefaultActivitiesColor
        End Get
        Set(ByVal Value As Color)
            _DefaultActivitiesColor = Value
        End Set
    End Property

    Private _DefaultInstructionsColor As Color = System.Drawing.Color.Black
    <Browsable(True)> _
   Public Property DefaultInstructionsColor() As Color
        Get
            Return _DefaultInstructionsColor
        End Get
        Set(ByVal Value As Color)
            _DefaultInstructionsColor = Value
        End Set
    End Property


    Private _DefaultTextBlocksColor As Color = System.Drawing.Color.Black
    <Browsable(True)> _
   Public Property DefaultTextBlocksColor() As Color
        Get
            Return _DefaultTextBlocksColor
        End Get
        Set(ByVal Value As Color)
            _DefaultTextBlocksColor = Value
        End Set
    End Property


    Private _DefaultTitlesColor As Color = System.Drawing.Color.Black
    <Browsable(True)> _
   Public Property DefaultTitlesColor() As Color
        Get
            Return _DefaultTitlesColor
        End Get
        Set(ByVal Value As Color)
            _DefaultTitlesColor = Value
        End Set
    End Property


    Private _DefaultAlphabetColor As Color = System.Drawing.Color.Black
    <Browsable(True)> _
   Public Property DefaultAlphabetColor() As Color
        Get
            Return _DefaultAlphabetColor
        End Get
        Set(ByVal Value As Color)
            _DefaultAlphabetColor = Value
        End Set
    End Property


    Private _DefaultEpigraphsColor As Color = System.Drawing.Color.Black
    <Browsable(True)> _
   Public Property DefaultEpigraphsColor() As Color
        Get
            Return _DefaultEpigraphsColor
        End Get
        Set(ByVal Value As Color)
            _DefaultEpigraphsColor = Value
        End Set
    End Property


    Private _DefaultTitleGroupsColor As Color = System.Drawing.Color.Black
    <Browsable(True)> _
   Public Property DefaultTitleGroupsColor() As Color
        Get
            Return _DefaultTitleGroupsColor
        End Get
        Set(ByVal Value As Color)
            _DefaultTitleGroupsColor = Value
        End Set
    End Property

    Private _DefaultAnswerLineColor As Color = System.Drawing.Color.Black
    <Browsable(True)> _
   Public Property DefaultAnswerLineColor() As Color
        Get
            Return _DefaultAnswerLineColor
        End Get
        Set(ByVal Value As Color)
            _DefaultAnswerLineColor = Value
        End Set
    End Property


    ''' <summary>
    ''' DefaultAnswerLineWidth starts at 1. The setter applies no minimum, so zero or a negative
    ''' width is stored as given.
    ''' </summary>
    Private _DefaultAnswerLineWidth As Integer = 1
    <Browsable(True)> _
   Public Property DefaultAnswerLineWidth() As Integer
        Get
            Return _DefaultAnswerLineWidth
        End Get
        Set(ByVal Value As Integer)
            _DefaultAnswerLineWidth = Value
        End Set
    End Property

    Private _DefaultAnswerLineVisibility As Boolean = True
    <Browsable(True)> _
   Public Property DefaultAnswerLineVisibility() As Boolean
        Get
            Return _DefaultAnswerLineVisibility
        End Get
        Set(ByVal Value As Boolean)
            _DefaultAnswerLineVisibility = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to a continuous line, one unit wide and visible, in black.
    ''' </summary>
    Private _DefaultAnswerLineDashStyle As DashStyle = DashStyle.Solid
    <Browsable(True)> _
   Public Property DefaultAnswerLineDashStyle() As DashStyle
        Get
            Return _DefaultAnswerLineDashStyle
        End Get
        Set(ByVal Value As DashStyle)
            _DefaultAnswerLineDashStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' SelectedBackground starts at 10. It is an integer with no dedicated call in WriteProperties,
    ''' unlike MyBackgroundProperties, which has its own.
    ''' </summary>
    Private _SelectedBackground As Integer = 10
    <Browsable(True)> _
   Public Property SelectedBackground() As Integer
        Get
            Return _SelectedBackground
        End Get
        Set(ByVal Value As Integer)
            _SelectedBackground = Value
        End Set
    End Property

    Private _SelectedTheme As Integer
    <Browsable(True)> _
   Public Property SelectedTheme() As Integer
        Get
            Return _SelectedTheme
        End Get
        Set(ByVal Value As Integer)
            _SelectedTheme = Value
        End Set
    End Property

    Private _FilteredWordSelection As Integer
    <Browsable(True)> _
   Public Property FilteredWordSelection() As Integer
        Get
            Return _FilteredWordSelection
        End Get
        Set(ByVal Value As Integer)
            _FilteredWordSelection = Value
        End Set
    End Property

    ''' <summary>
    ''' FilteredWordRandomNumber starts at 10 and FilteredWordRandomPercent at 20. The percent
    ''' setter does not limit values to 0 through 100.
    ''' </summary>
    Private _FilteredWordRandomNumber As Integer = 10
    <Browsable(True)> _
   Public Property FilteredWordRandomNumber() As Integer
        Get
            Return _FilteredWordRandomNumber
        End Get
        Set(ByVal Value As Integer)
            _FilteredWordRandomNumber = Value
        End Set
    End Property

    Private _FilteredWordRandomPercent As Integer = 20
    <Browsable(True)> _
   Public Property FilteredWordRandomPercent() As Integer
        Get
            Return _FilteredWordRandomPercent
        End Get
        Set(ByVal Value As Integer)
            _FilteredWordRandomPercent = Value
        End Set
    End Property

    ''' <summary>
    ''' FilterByLevel and FilterByClassification start True, while FilterBySelection has no
    ''' initializer and starts False.
    ''' </summary>
    Private _FilterByLevel As Boolean = True
    <Browsable(True)> _
   Public Property FilterByLevel() As Boolean
        Get
            Return _FilterByLevel
        End Get
        Set(ByVal Value As Boolean)
            _FilterByLevel = Value
        End Set
    End Property

    Private _FilterByClassification As Boolean = True
    <Browsable(True)> _
   Public Property FilterByClassification() As Boolean
        Get
            Return _FilterByClassification
        End Get
        Set(ByVal Value As Boolean)
            _FilterByClassification = Value
        End Set
    End Property

    Private _FilterBySelection As Boolean
    <Browsable(True)> _
   Public Property FilterBySelection() As Boolean
        Get
            Return _FilterBySelection
        End Get
        Set(ByVal Value As Boolean)
            _FilterBySelection = Value
        End Set
    End Property

    ''' <summary>
    ''' OpenWordListOptions has no initializer and starts at 0. Like FilteredWordSelection, it is
    ''' stored as a plain integer.
    ''' </summary>
    Private _OpenWordListOptions As Integer
    <Browsable(True)> _
   Public Property OpenWordListOptions() As Integer
        Get
            Return _OpenWordListOptions
        End Get
        Set(ByVal Value As Integer)
            _OpenWordListOptions = Value
        End Set
    End Property

    'Contextual Info Pops
    Private _myInfoPops As New InfoPops
    ''' <summary>
    ''' MyInfoPops is the last section in both WriteProperties and ReadProperties. It is written and
    ''' read without an element name.
    ''' </summary>
    Public Property MyInfoPops() As InfoPops
        Get
            Return _myInfoPops
        End Get
        Set(ByVal value As InfoPops)
            _myInfoPops = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the default fonts. The font properties have no initializers, so until this runs they
    ''' are Nothing.
    ''' </summary>
    Public Sub New()
        ' In Visual Basic, field initializers run right after MyBase.New and before the rest of
        ' this body. Numbering and the other object fields therefore already exist when the lines
        ' below use them.
        MyBase.New()
        ' Only the Name and Style of the message box font are used. Its own size is replaced by
        ' the fixed 9.75 on the next line.
        Dim MessageFontInfo As Font = SystemFonts.MessageBoxFont
        ' The editor font takes the family and style of the system message box font at a fixed
        ' 9.75 points. At 96 DPI that is 9.75 × 96 / 72 = 13 pixels.
        DefaultEditorFont = New Font(MessageFontInfo.Name, 9.75F, MessageFontInfo.Style)
        ' DefaultDocumentFont must be assigned before the lines below, because each of them is
        ' derived from it.
        DefaultDocumentFont = FontUtilities.GetFullStyleSansSerifFont(12)
        ' Each setting gets its own cloned Font object. Disposing or replacing one font then
        ' leaves the others untouched.
        Numbering.MyFont = DefaultDocumentFont.Clone
        ' Font.Clone returns Object, which is converted to Font when it is assigned to each
        ' Font-typed property.
        DefaultActivitiesFont = DefaultDocumentFont.Clone
        DefaultCluesFont = DefaultDocumentFont.Clone
        DefaultEpigraphsFont = DefaultDocumentFont.Clone
        ' Instructions use the same family and size as the document font but are italic only. Any
        ' other style of the document font is not carried over.
        DefaultInstructionsFont = New Font(DefaultDocumentFont.Name, DefaultDocumentFont.Size, FontStyle.Italic)
        DefaultTextBlocksFont = DefaultDocumentFont.Clone
        DefaultTitleGroupFont = DefaultDocumentFont.Clone
        DefaultTitlesFont = DefaultDocumentFont.Clone
        DefaultAlphabetFont = DefaultDocumentFont.Clone
        DefaultWordBanksFont = DefaultDocumentFont.Clone
        ' By this point all twelve default font properties and Numbering.MyFont hold a Font. None
        ' is left as Nothing once construction finishes.
        DefaultAnswerBanksFont = DefaultDocumentFont.Clone
    End Sub

    ''' <summary>
    ''' Adds the two fixed blocked words only when no entry with exactly that text exists, so
    ''' repeated calls add nothing new. Matching is exact text equality, and any duplicates already
    ''' in the list are left as they are.
    ''' </summary>
    Public Sub AddDefaultBadWords()
        ' One variable serves both as the loop variable and for each new entry. After the loop its
        ' earlier value no longer matters.
        Dim bdword As BadWord
        Dim bdword1Exists As Boolean
        Dim bdword2Exists As Boolean
        ' Scans the whole list first, so each fixed word is checked against every existing entry
        ' before anything is added.
        For Each bdword In BadWordlist
            ' Both checks run for every entry. A single pass therefore finds either word wherever
            ' it sits in the list.
            If bdword.Text = "rsmn" Then bdword1Exists = True
            If bdword.Text = "mskq" Then bdword2Exists = True
        Next
        ' The adds happen only after the For Each has finished, so the collection is never changed
        ' while it is being enumerated. For example, if the list holds only the first fixed word,
        ' just the second is added and the count goes from 1 to 2.
        If Not bdword1Exists Then
            bdword = New BadWord
            bdword.Text = "rsmn"
            BadWordlist.Add(bdword)
        End If
        If Not bdword2Exists Then
            bdword = New BadWord
            bdword.Text = "mskq"
            BadWordlist.Add(bdword)
        End If
    End Sub

    ''' <summary>
    ''' Saves every setting to appsettings.xml. ObjectDisposedException and IOException while
    ''' writing are swallowed, so a failed save never reaches the caller. Any other exception
    ''' propagates once the stream has been disposed.
    ''' </summary>
    Public Sub WriteProperties()
        ' The file name is appended to whatever folder the helper returns, with a backslash
        ' between them.
        Dim DestFile As String = FileUtilities.AcquireApplicationDataFolder + "\appsettings.xml"
        If DestFile = String.Empty Then Return
        Dim PropertiesStream As FileStream = Nothing
        Try
            PropertiesStream = FileUtilities.OpenFileStreamWrite(DestFile, False)
            ' If the helper cannot open the file, it returns Nothing and nothing is written. The
            ' Finally below still runs, finds no stream to dispose, and then forces a collection.
            If PropertiesStream Is Nothing Then Return
            Dim XmlPropertiesWriter As XmlTextWriter = Nothing
            Try
                ' The writer wraps the stream opened above. From here on, all XML goes through
                ' this writer into that one stream.
                XmlPropertiesWriter = New XmlTextWriter(PropertiesStream, System.Text.Encoding.UTF8)
            Catch ex As ArgumentNullException
                ' A Return inside Try still runs the outer Finally, so the stream opened above is
                ' disposed on this path too.
                Return
            Catch ex As ArgumentException
                Return
            End Try
            Try
                'Write preamble to Xml document
                XmlPropertiesWriter = XmlUtilities.WriteXmlDocHeader(XmlPropertiesWriter)
                ' The root element carries this namespace URI. ReadProperties selects the root by
                ' the same URI, so the two strings must change together.
                XmlPropertiesWriter.WriteStartElement("ApplicationSettings", "http://www.vocabpublisher.example")
                'Write versioning info into the Xml Document
                XmlPropertiesWriter = XmlUtilities.WriteApplicationInfo(XmlPropertiesWriter, "ApplicationSettings")
                ' Writes this object's own settings under "Settings". The nested objects below are
                ' written by their own methods, each under its own element name.
                XmlPropertiesWriter = XmlUtilities.WriteProperties(XmlPropertiesWriter, Me, "Settings")
                ' Each helper returns the writer it used, and the result is assigned back so the
                ' next call continues on that writer.
                XmlPropertiesWriter = AppWindowLocationSize.WriteProperties(XmlPropertiesWriter, "AppWindowLocationSize")
                ' The window and editor positions follow the main window in this fixed order.
                ' ReadProperties reads them back in the same order, under the same names.
                XmlPropertiesWriter = WordlistEditorLocationSize.WriteProperties(XmlPropertiesWriter, "WordlistEditorLocationSize")
                XmlPropertiesWriter = SentencesEditorLocationSize.WriteProperties(XmlPropertiesWriter, "SentencesEditorLocationSize")
                XmlPropertiesWriter = SentencesParserLocationSize.WriteProperties(XmlPropertiesWriter, "SentencesParserLocationSize")
                XmlPropertiesWriter = ClozeEditorLocationSize.WriteProperties(XmlPropertiesWriter, "ClozeEditorLocationSize")
                XmlPropertiesWriter = PictureEditorLocationSize.WriteProperties(XmlPropertiesWriter, "PictureEditorLocationSize")
                XmlPropertiesWriter = TextEditorLocationSize.WriteProperties(XmlPropertiesWriter, "TextEditorLocationSize")
                ' These calls take no element name. Their read counterparts in ReadProperties have
                ' to find the same elements these write.
                XmlPropertiesWriter = PrintSettings.WriteProperties(XmlPropertiesWriter) 'writes nested properties
                XmlPropertiesWriter = ClozeEditorSettings.WriteProperties(XmlPropertiesWriter, "ClozeEditorSettings")

                ' The element name here differs from the property name, and ReadProperties looks
                ' for the same "CustomTextEditorLocationSize" name. Renaming it on one side only
                ' would stop saved epigraph editor positions from loading.
                XmlPropertiesWriter = EpigraphsEditorLocationSize.WriteProperties(XmlPropertiesWriter, "CustomTextEditorLocationSize")
                XmlPropertiesWriter = ActivityFolders.WriteProperties(XmlPropertiesWriter, "ActivityFolders") 'writes nested properties
                XmlPropertiesWriter = DefaultDocumentHeaderProperties.WriteProperties(XmlPropertiesWriter) 'writes nested properties
                XmlPropertiesWriter = DefaultDocumentFooterProperties.WriteProperties(XmlPropertiesWriter) 'writes nested properties
                ' Each recent-file list writes itself under its plural element name.
                ' ReadProperties reads it back under that name and also supplies the name of each
                ' entry element.
                XmlPropertiesWriter = RecentDocuments.WriteXml(XmlPropertiesWriter, "RecentDocuments")
                XmlPropertiesWriter = RecentWordLists.WriteXml(XmlPropertiesWriter, "RecentWordLists")
                XmlPropertiesWriter = RecentSentenceCollections.WriteXml(XmlPropertiesWriter, "RecentSentenceCollections")
                XmlPropertiesWriter = RecentTextFiles.WriteXml(XmlPropertiesWriter, "RecentTextFiles")
                XmlPropertiesWriter = MyFontActivations.WriteProperties(XmlPropertiesWriter, "FontActivations")
                XmlPropertiesWriter = MyColorActivations.WriteProperties(XmlPropertiesWriter, "ColorActivations")
                XmlPropertiesWriter = MyLineFormatActivations.WriteProperties(XmlPropertiesWriter, "LineFormatActivations")
                ' The blocked-word list is saved whole, including the two entries added by
                ' AddDefaultBadWords.
                XmlPropertiesWriter = BadWordlist.WriteProperties(XmlPropertiesWriter)
                ' The background, numbering and print dialog objects pass no element name. Each
                ' takes its element name from its own write method.
                XmlPropertiesWriter = MyBackgroundProperties.WriteProperties(XmlPropertiesWriter)
                XmlPropertiesWriter = Numbering.WriteProperties(XmlPropertiesWriter)
                XmlPropertiesWriter = ImportWordListColumnSettings.WriteProperties(XmlPropertiesWriter, "ImportWordListColumnSettings")
                ' ReadProperties reads this object back under "PrintMenuSettings". Whatever
                ' element this call writes has to carry that name for the settings to load.
                XmlPropertiesWriter = MyPrintDialogSettings.WriteProperties(XmlPropertiesWriter)
                XmlPropertiesWriter = MyInfoPops.WriteProperties(XmlPropertiesWriter)
                ' This closes the "ApplicationSettings" root opened above, after every nested
                ' section has been written inside it.
                XmlPropertiesWriter.WriteEndElement()
                ' WriteEndDocument closes any element a nested writer left open before the
                ' document ends.
                XmlPropertiesWriter.WriteEndDocument()
                ' The writer itself is never closed, only the underlying stream. Without this
                ' Flush, buffered XML could be lost when the stream is disposed.
                XmlPropertiesWriter.Flush()
            Catch ex As ObjectDisposedException
                'catch and handle error to avoid system termination
            Catch ex As IOException
                'catch and handle error to avoid system termination
            End Try
        Finally
            ' Disposing the stream releases the file handle even when writing failed. An
            ' IOException from closing is ignored, like the ones above.
            Try
                ' Only the stream is disposed here. The writer is left to be collected once the
                ' method ends.
                If PropertiesStream IsNot Nothing Then PropertiesStream.Dispose()
            Catch ex As IOException
            End Try
            ' Because Finally also runs after the Returns inside the Try, this forced collection
            ' happens on every path out, except when the path check returns before the Try.
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the saved settings into the objects this instance already holds. Nested objects and
    ''' collections are filled in place, not replaced. Only XmlException from Load is caught. An
    ''' exception from any later read still propagates after the stream is disposed, and sections
    ''' read before it keep their loaded values.
    ''' </summary>
    Public Sub ReadProperties()
        Dim SourceFile As String = FileUtilities.AcquireApplicationDataFolder + "\appsettings.xml"
        If SourceFile = String.Empty Then Return
        ' On first run there is no file yet, and the defaults from the constructor and field
        ' initializers stay in use.
        If Not System.IO.File.Exists(SourceFile) Then Return

        Dim PropertiesStream As System.IO.FileStream = Nothing
        Try
            ' The file is opened read-only. If the helper returns Nothing, the Return below still
            ' passes through the Finally, and every setting keeps its current value.
            PropertiesStream = FileUtilities.OpenFileStreamReadOnly(SourceFile, False)
            If PropertiesStream Is Nothing Then Return
            Dim PropertiesXmlDoc As New XmlDocument
            ' With no resolver, loading does not fetch external DTDs or entities named in the
            ' file, so only the file's own content is parsed.
            PropertiesXmlDoc.XmlResolver = Nothing
            Try
                ' Load parses the whole file before any setting is touched. A parse failure
                ' therefore cannot leave the settings half loaded.
                PropertiesXmlDoc.Load(PropertiesStream)
            Catch ex As XmlException
                ' A malformed or truncated file is ignored. Every setting then keeps the value it
                ' had before this call.
                Return
            End Try
            ' The navigator starts at the document root. Selecting its children therefore reaches
            ' the top-level "ApplicationSettings" element.
            Dim PropertiesNavigator As XPath.XPathNavigator = PropertiesXmlDoc.CreateNavigator()
            If PropertiesNavigator Is Nothing Then Return
            ' The element name and namespace URI must match the root written by WriteProperties
            ' exactly, or nothing is found and all defaults stay in place.
            Dim nodeIterator As XPath.XPathNodeIterator = PropertiesNavigator.SelectChildren("ApplicationSettings", "http://www.vocabpublisher.example")
            ' MoveNext places the iterator on the first matching root element. Each call below
            ' receives this same iterator, together with the name of the section it reads.
            nodeIterator.MoveNext()
            ' The reads follow the same sequence of element names that WriteProperties writes. A
            ' section added there needs a matching read here under the same name.
            XmlUtilities.ReadProperties(nodeIterator, Me, "Settings")
            AppWindowLocationSize.ReadProperties(nodeIterator, "AppWindowLocationSize")
            WordlistEditorLocationSize.ReadProperties(nodeIterator, "WordlistEditorLocationSize")
            SentencesEditorLocationSize.ReadProperties(nodeIterator, "SentencesEditorLocationSize")
            SentencesParserLocationSize.ReadProperties(nodeIterator, "SentencesParserLocationSize")
            ClozeEditorLocationSize.ReadProperties(nodeIterator, "ClozeEditorLocationSize")
            PictureEditorLocationSize.ReadProperties(nodeIterator, "PictureEditorLocationSize")
            TextEditorLocationSize.ReadProperties(nodeIterator, "TextEditorLocationSize")
            ' PrintSettings is read without an element name, just as it is written without one.
            PrintSettings.ReadProperties(nodeIterator)
            ClozeEditorSettings.ReadProperties(nodeIterator, "ClozeEditorSettings")
            ' The name must stay "CustomTextEditorLocationSize" to match what WriteProperties
            ' writes, even though the property is EpigraphsEditorLocationSize.
            EpigraphsEditorLocationSize.ReadProperties(nodeIterator, "CustomTextEditorLocationSize")
            ActivityFolders.ReadProperties(nodeIterator, "ActivityFolders")
            DefaultDocumentHeaderProperties.ReadProperties(nodeIterator)
            DefaultDocumentFooterProperties.ReadProperties(nodeIterator)
            ' The second argument is the element name of each entry inside the list. It has to
            ' match what WriteXml writes for each item, or the list loads empty.
            RecentDocuments.ReadXml(nodeIterator, "RecentDocuments", "RecentDocument")
            RecentWordLists.ReadXml(nodeIterator, "RecentWordLists", "RecentWordList")
            RecentSentenceCollections.ReadXml(nodeIterator, "RecentSentenceCollections", "RecentSentenceCollection")
            RecentTextFiles.ReadXml(nodeIterator, "RecentTextFiles", "RecentTextFile")
            MyFontActivations.ReadProperties(nodeIterator, "FontActivations")
            MyColorActivations.ReadProperties(nodeIterator, "ColorActivations")
            MyLineFormatActivations.ReadProperties(nodeIterator, "LineFormatActivations")
            ' ReadProperties itself never calls AddDefaultBadWords. The fixed entries are present
            ' after loading only if they were in the saved file or are added by a separate call.
            BadWordlist.ReadProperties(nodeIterator)
            MyBackgroundProperties.ReadProperties(nodeIterator)
            Numbering.ReadProperties(nodeIterator)
            ImportWordListColumnSettings.ReadProperties(nodeIterator, "ImportWordListColumnSettings")
            ' The name here is "PrintMenuSettings", not the property name MyPrintDialogSettings.
            MyPrintDialogSettings.ReadProperties(nodeIterator, "PrintMenuSettings")
            ' Reading ends with the info pops, matching the last section that WriteProperties
            ' writes.
            MyInfoPops.ReadProperties(nodeIterator)
        Finally
            ' Any error while disposing the stream is swallowed, so it cannot hide an exception
            ' already on its way out.
            Try
                ' This catch takes any Exception, broader than the IOException caught when
                ' disposing in WriteProperties.
                If PropertiesStream IsNot Nothing Then PropertiesStream.Dispose()
            Catch ex As Exception
            End Try
            ' The collection is forced on every path through the Try here too, including the early
            ' Returns after a failed open or a parse error.
            GC.Collect()
        End Try
    End Sub

End Class
