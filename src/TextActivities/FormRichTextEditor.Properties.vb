Imports DevComponents.DotNetBar
Imports ZallaLor.AYTRichTextBoxPrintControl
Imports Keyoti.RapidSpell

Namespace TextActivities

    Partial Public Class FormRichTextEditor
        Inherits System.Windows.Forms.Form

#Region "Public properties"

        ''' <summary>
        ''' Starts as an empty string, so the parameterless constructor leaves it empty rather than
        ''' Nothing. The setter still accepts Nothing.
        ''' </summary>
        Private _rtfText As String = String.Empty
        Public Property RtfText() As String
            Get
                Return _rtfText
            End Get
            Set(ByVal value As String)
                _rtfText = value
            End Set
        End Property

        ''' <summary>
        ''' Starts as an empty string, and only the two-argument constructor sets it.
        ''' </summary>
        Private _filePath As String = String.Empty
        Public Property FilePath() As String
            Get
                Return _filePath
            End Get
            Set(ByVal value As String)
                _filePath = value
            End Set
        End Property

#End Region

#Region "Constructor"

        ''' <summary>
        ''' Leaves RtfText and FilePath empty and m_noFile unset, with all check boxes visible.
        ''' </summary>
        Public Sub New()

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Initialize()
        End Sub

        ''' <summary>
        ''' Takes the file path first and the text second. A call with one string goes to the
        ''' text-only overload instead, which hides the apply-to-all options.
        ''' </summary>
        Public Sub New(ByVal filePath As String, ByVal rtfText As String)

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Initialize()
            ' These setters only store the values; nothing here puts the text into RichTextBox1.
            Me.RtfText = rtfText
            Me.FilePath = filePath

        End Sub

        Public Sub New(ByVal rtfText As String)

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Initialize()

            'for the case when we are creating a new content string
            Me.CheckBoxApplyToAllActivities.Visible = False
            ' Both apply-to-all check boxes and their pictures are hidden together, so none of
            ' these options shows without a file.
            Me.CheckBoxApplyToAllDocuments.Visible = False
            Me.PictureBox1.Visible = False
            Me.PictureBox2.Visible = False

            Me.RtfText = rtfText
            ' Only this overload sets m_noFile. The other two constructors leave it at its
            ' default, even when filePath is empty.
            m_noFile = True
        End Sub

        Private Sub Initialize()
            'Pick up system settings during runtime
            'updating them here in the Initialize method, which is called
            'when the window is created

            Dim smallFont As Font = SystemFonts.MessageBoxFont
            ' Each target gets its own Font built from the message-box font's name, size and
            ' style, so no two controls share one Font object.
            Me.Font = New Font(smallFont.Name, smallFont.Size, smallFont.Style)

            Me.SuperTooltip1.DefaultFont = New Font(smallFont.Name, smallFont.Size, smallFont.Style)

            Me.SuperTooltipLocalHelp.DefaultFont = New Font(smallFont.Name, smallFont.Size, smallFont.Style)

            'set the font for the rich edit box. Don't want it to be default MS Sans Serif
            'The standard font for text is 12 point Arial.
            Me.RichTextBox1.Font = FontUtilities.GetFontWithSafeStyle("Arial", 12, FontStyle.Regular)

            ' This is set last, so it is already True when any constructor assigns RtfText and
            ' FilePath.
            m_blockEvents = True
        End Sub

#End Region

    End Class
End Namespace
