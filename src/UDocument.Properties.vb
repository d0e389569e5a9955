' Holds the state of one document view control: its title, path, data, pages, display, zoom, page
' bounds and undo history, each exposed through a property whose getter and setter only read and
' write its backing field. The constructor builds the designer controls, sets fonts from the
' system message box font, loads the zoom from the workspace settings and places the element
' property grid in its panel. FormSetup is a separate step that runs the grid's own Setup, so
' callers must invoke it after construction.
Imports System.Drawing.Printing
Imports ZallaLor.VocabularyWF5.DocData
Imports System.Drawing
Imports DevComponents.DotNetBar

Partial Public Class UDocument
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' WithEvents lets methods of this class with Handles clauses receive the grid's events, and
    ''' those handlers stay attached if the field is reassigned.
    ''' </summary>
    Public WithEvents ElementPropertyGrid As New MyPropertyGridCollection
    Public WithEvents MyPrintDocument As New System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Starts True, marking the control as still loading while it is being built.
    ''' </summary>
    Dim m_isLoading As Boolean = True

    ''' <summary>
    ''' Starts at (0, 0).
    ''' </summary>
    Private m_scrollPosition As New System.Drawing.Point

#Region " Properties "

    Private _title As String = String.Empty
    Private _filePath As String = String.Empty
    Private _documentData As New ZallaLor.VocabularyWF5.DocData.DocumentData
    Private _documentPages As New DocumentPages
    Private _documentDisplay As New DocumentDisplay
    ''' <summary>
    ''' This default of 70 only lasts until the constructor, which replaces it with the saved
    ''' DocumentZoom setting.
    ''' </summary>
    Private _zoom As Integer = 70
    ''' <summary>
    ''' 8.5 * 100 is computed as the Double 850.0 and stored as the Integer 850; with the height of
    ''' 1100 this gives a letter-size page in the hundredths-of-an-inch units that
    ''' System.Drawing.Printing uses.
    ''' </summary>
    Private _boundsWidth As Integer = 8.5 * 100 'convert inches to hundredths of an inch baby
    Private _boundsHeight As Integer = 11 * 100
    Private _undoRedo As New UndoRedo
#End Region

#Region "Properties"

    Public Property Id() As Long
        Get
            Return Me._id
        End Get
        Set(ByVal value As Long)
            Me._id = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return Me._title
        End Get
        Set(ByVal value As String)
            Me._title = value
        End Set
    End Property

    Public Property FilePath() As String
        Get
            Return Me._filePath
        End Get
        Set(ByVal value As String)
            Me._filePath = value
        End Set
    End Property

    Public Property OpeningSavedDocument() As Boolean
        Get
            Return Me._openingSavedDocument
        End Get
        Set(ByVal value As Boolean)
            Me._openingSavedDocument = value
        End Set
    End Property

    Public Property DocumentData() As ZallaLor.VocabularyWF5.DocData.DocumentData
        Get
            Return Me._documentData
        End Get
        Set(ByVal value As ZallaLor.VocabularyWF5.DocData.DocumentData)
            Me._documentData = value
        End Set
    End Property

    Public Property CurrentPageIndex() As Integer
        Get
            Return Me._currentPageIndex
        End Get
        Set(ByVal value As Integer)
            Me._currentPageIndex = value
        End Set
    End Property

    Public Property DocumentPages() As DocumentPages
        Get
            Return Me._documentPages
        End Get
        Set(ByVal value As DocumentPages)
            Me._documentPages = value
        End Set
    End Property

    Public Property DocumentDisplay() As DocumentDisplay
        Get
            Return Me._documentDisplay
        End Get
        Set(ByVal value As DocumentDisplay)
            Me._documentDisplay = value
        End Set
    End Property

    Public Property Zoom() As Integer
        Get
            Return Me._zoom
        End Get
        Set(ByVal value As Integer)
            Me._zoom = value
        End Set
    End Property

    Public Property BoundsWidth() As Integer
        Get
            Return Me._boundsWidth
        End Get
        Set(ByVal value As Integer)
            Me._boundsWidth = value
        End Set
    End Property

    Public Property BoundsHeight() As Integer
        Get
            Return Me._boundsHeight
        End Get
        Set(ByVal value As Integer)
            Me._boundsHeight = value
        End Set
    End Property

    Public Property UndoRedo() As UndoRedo
        Get
            Return Me._undoRedo
        End Get
        Set(ByVal value As UndoRedo)
            Me._undoRedo = value
        End Set
    End Property

    Public Property BlockUndoAdd() As Boolean
        Get
            Return Me._blockUndoAdd
        End Get
        Set(ByVal value As Boolean)
            Me._blockUndoAdd = value
        End Set
    End Property

    Friend Property IsChanged() As Boolean
        Get
            Return Me._isChanged
        End Get
        Set(ByVal value As Boolean)
            Me._isChanged = value
        End Set
    End Property

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        'make fonts changeable using windows interface settings
        Dim interfaceFont As Font = System.Drawing.SystemFonts.MessageBoxFont
        ' Copies the name, size and style into a new Font so the control follows the user's
        ' Windows message box font instead of the designer default.
        Me.Font = New Font(interfaceFont.Name, interfaceFont.Size, interfaceFont.Style)
        ' This and the following font lines must stay after InitializeComponent, because
        ' BarOptions and the panels are created there and would be Nothing before it.
        Me.BarOptions.CaptionForeColor = Color.FromArgb(80, 80, 80)

        Me.BarOptions.Font = FontUtilities.GetSafeInterfaceFont("Segoe UI", 13, FontStyle.Regular)
        ' Keeps the system font's face and style but fixes the size at 8.25 points, whatever the
        ' system size is.
        PanelDocumentViewDocumentBase.Font = New Font(interfaceFont.Name, 8.25, interfaceFont.Style)

        Me.ItemPanelOptions.Font = New Font(interfaceFont.Name, interfaceFont.Size, interfaceFont.Style)

        ' Assigns through the Zoom property; My.Forms returns the default FormWorkspace instance
        ' and creates it if it does not exist yet.
        Zoom = My.Forms.FormWorkspace.AppSettings.DocumentZoom

        ' Add any initialization after the InitializeComponent() call.
        Me.PanelPropertyGrid.Controls.Add(ElementPropertyGrid)

    End Sub

    Public Sub FormSetup()
        ' Kept out of the constructor, so the grid is not set up until a caller runs this after
        ' creating the control.
        ElementPropertyGrid.Setup()
    End Sub

End Class
