Imports System.ComponentModel

Namespace EventArgs
    ''' <summary>
    ''' Carries no data of its own.
    ''' </summary>
    <CLSCompliant(True)> Public Class MyEventArgs
        Inherits System.EventArgs


    End Class
    ''' <summary>
    ''' Tells handlers which property was edited.
    ''' </summary>
    <CLSCompliant(True)> Public Class EditEventArgs
        Inherits System.EventArgs

#Region " Declarations "
        ''' <summary>
        ''' Set only through the constructor or the PropertyId setter; no value of the enumeration
        ''' is rejected, including one outside its named members.
        ''' </summary>
        Private _propertyId As Enumerations.PropertyIdEnumeration
#End Region

#Region " Public Operations / Properties "

#Region " Public Operations "

        ''' <summary>
        ''' Takes the id of the edited property and stores it through the PropertyId setter, which
        ''' does nothing beyond the field write.
        ''' </summary>
        Public Sub New(ByVal propertyId As Enumerations.PropertyIdEnumeration)
            Me.PropertyId = propertyId
        End Sub
#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Read-write, so any code holding this instance can change the reported id after
        ''' construction, and anything reading it later sees the new value.
        ''' </summary>
        Public Property PropertyId() As Enumerations.PropertyIdEnumeration
            Get
                Return _propertyId
            End Get
            Set(ByVal Value As Enumerations.PropertyIdEnumeration)
                _propertyId = Value
            End Set
        End Property
#End Region

#End Region

    End Class
    ''' <summary>
    ''' Carries the requested paging direction; True asks for the next page.
    ''' </summary>
    <CLSCompliant(True)> Public Class ChangePageEventArgs
        Inherits System.EventArgs

#Region " Declarations "
        ''' <summary>
        ''' The only constructor always sets this, so it never depends on the Boolean default.
        ''' </summary>
        Private _nextPage As Boolean
#End Region

#Region " Public Operations / Properties "

#Region " Public Operations "

        Public Sub New(ByVal nextPage As Boolean)
            _nextPage = nextPage
        End Sub
#End Region

#Region " Public Properties "

        ''' <summary>
        ''' A handler may change the requested direction; any code reading this same instance
        ''' afterwards sees the change.
        ''' </summary>
        Public Property NextPage() As Boolean
            Get
                Return _nextPage
            End Get
            Set(ByVal Value As Boolean)
                _nextPage = Value
            End Set
        End Property

#End Region

#End Region

    End Class
    ''' <summary>
    ''' Tells handlers whether the progress bar should be enabled.
    ''' </summary>
    <CLSCompliant(True)> Public Class RunProgressBarEventArgs
        Inherits System.EventArgs

#Region " Declarations "
        Private _enable As Boolean
#End Region

#Region " Public Operations / Properties "

#Region " Public Operations "

        Public Sub New(ByVal enable As Boolean)
            ' Goes through the Enable setter, which only writes the field, so this matches a
            ' direct assignment.
            Me.Enable = enable
        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' True means the bar should be enabled and False that it should not; there is no third
        ''' state.
        ''' </summary>
        Public Property Enable() As Boolean
            Get
                Return _enable
            End Get
            Set(ByVal Value As Boolean)
                _enable = Value
            End Set
        End Property

#End Region

#End Region

    End Class
    ''' <summary>
    ''' Carries the path of a chosen recent document as a plain string; nothing here checks that it
    ''' is non-empty, well-formed or that the file exists.
    ''' </summary>
    <CLSCompliant(True)> Public Class RecentDocSelectedEventArgs
        Inherits System.EventArgs

#Region " Declarations "
        Private _filePath As String = String.Empty
#End Region

#Region " Public Operations / Properties "

#Region " Public Operations "
        ''' <summary>
        ''' Passing Nothing replaces the String.Empty default, so handlers may still see Nothing.
        ''' </summary>
        Public Sub New(ByVal filePath As String)
            Me.FilePath = filePath
        End Sub
#End Region

#Region " Public Properties "
        ''' <summary>
        ''' Read-write, so a handler can replace the path for any code that reads it after the
        ''' handlers run.
        ''' </summary>
        Public Property FilePath() As String
            Get
                Return _filePath
            End Get
            Set(ByVal Value As String)
                _filePath = value
            End Set
        End Property

#End Region

#End Region

    End Class
    ''' <summary>
    ''' Carries the name of the grid item to select; the name is stored unchanged, with no trimming,
    ''' case folding or lookup.
    ''' </summary>
    <CLSCompliant(True)> Public Class SelectGridItemEventArgs
        Inherits System.EventArgs

#Region " Declarations "
        Private _name As String = String.Empty
#End Region

#Region " Public Operations / Properties "

#Region " Public Operations "
        ''' <summary>
        ''' Passing Nothing replaces the String.Empty default, so Name may be Nothing.
        ''' </summary>
        Public Sub New(ByVal name As String)
            _name = name
        End Sub
#End Region

#Region " Public Properties "
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal Value As String)
                _name = value
            End Set
        End Property

#End Region

#End Region

    End Class
    ''' <summary>
    ''' Hands a PrinterSettings object to handlers of a printer change.
    ''' </summary>
    <CLSCompliant(True)> Public Class PrinterChangeEventArgs
        Inherits System.EventArgs

#Region " Declarations "
        Private _printerSettings As Printing.PrinterSettings
#End Region

#Region " Public Operations / Properties "

#Region " Public Operations "
        Public Sub New(ByVal printerSettings As Printing.PrinterSettings)
            ' Keeps a reference to the given settings, so a handler's changes are seen by the
            ' sender.
            _printerSettings = printerSettings
        End Sub
#End Region

#Region " Public Properties "

        Public Property PrinterSettings() As Printing.PrinterSettings
            Get
                Return _printerSettings
            End Get
            Set(ByVal Value As Printing.PrinterSettings)
                ' Assigning a new object here only changes this instance's reference; the sender's
                ' original settings object is untouched, unlike edits made to members of the
                ' object the getter returns.
                _printerSettings = value
            End Set
        End Property

#End Region

#End Region

    End Class
    ''' <summary>
    ''' Derives from DoWorkEventArgs, so besides the mail fields it carries Argument, Cancel and
    ''' Result.
    ''' </summary>
    <CLSCompliant(True)> Public Class SendEmailEventArgs
        Inherits DoWorkEventArgs

#Region " Declarations "
        ''' <summary>
        ''' No address, subject or body is checked here; empty strings and Nothing pass through to
        ''' whatever reads these properties.
        ''' </summary>
        Private _fromAddress As String = String.Empty
        Private _toAddress As String = String.Empty
        Private _subject As String = String.Empty
        Private _body As String = String.Empty
#End Region

#Region " Public Operations / Properties "

#Region " Public Operations "
        ''' <summary>
        ''' The DoWorkEventArgs base starts Cancel as False and Result as Nothing; a handler can set
        ''' them to report back through this same object.
        ''' </summary>
        Public Sub New(ByVal arg As Object, ByVal fromAddress As String, ByVal toAddress As String, ByVal subject As String, ByVal body As String)
            ' arg becomes the Argument property.
            MyBase.New(arg)
            ' Values are stored as given; Nothing replaces the String.Empty defaults.
            _fromAddress = fromAddress
            _toAddress = toAddress
            _subject = subject
            _body = body
        End Sub
#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Each mail property is read-write, so a handler can rewrite any field after construction.
        ''' </summary>
        Public Property FromAddress() As String
            Get
                Return _fromAddress
            End Get
            Set(ByVal Value As String)
                _fromAddress = value
            End Set
        End Property
        Public Property ToAddress() As String
            Get
                Return _toAddress
            End Get
            Set(ByVal Value As String)
                _toAddress = value
            End Set
        End Property
        Public Property Subject() As String
            Get
                Return _subject
            End Get
            Set(ByVal Value As String)
                _subject = value
            End Set
        End Property
        Public Property Body() As String
            Get
                Return _body
            End Get
            Set(ByVal Value As String)
                _body = value
            End Set
        End Property

#End Region

#End Region

    End Class

End Namespace
