' Holds one set of page-setup values (printer, paper size, orientation, bounds, margins and
' printable area) in plain fields that each property reads and writes directly, and hands the
' whole object to XmlUtilities to save or load it under the element name "PrintSettings". The
' setters store values without checks or cross-updates, so changing Landscape does not swap
' PaperWidth and PaperHeight, and the bounds do not follow the paper size. WriteProperties and
' ReadProperties pass the same name, which a saved object needs in order to load back.
Imports System.Xml
Imports System.Xml.XPath
Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace Properties.Common
Public Class PrintSettings
#Region "variables"
    Private _printerName As String = String.Empty
    ''' <summary>
    ''' The defaults describe a Letter sheet: 850 by 1100 equals 8.5 by 11 inches in hundredths of
    ''' an inch, with 50 (half an inch) for each margin.
    ''' </summary>
    Private _paperSizeKind As String = "Letter"
    Private _paperWidth As Integer = 850
    Private _paperHeight As Integer = 1100
    Private _landscape As Boolean
    ''' <summary>
    ''' Bounds start equal to the paper size but are separate fields, so later changes to one pair
    ''' leave the other as it was.
    ''' </summary>
    Private _boundsWidth As Integer = 850
    Private _boundsHeight As Integer = 1100
    Private _marginsLeft As Integer = 50
    Private _marginsRight As Integer = 50
    Private _marginsTop As Integer = 50
    Private _marginsBottom As Integer = 50
    ''' <summary>
    ''' The printable area has no initializer, so all four values are 0 until something sets them or
    ''' reads them in.
    ''' </summary>
    Private _printableAreaLeft As Integer
    Private _printableAreaTop As Integer
    Private _printableAreaWidth As Integer
    Private _printableAreaHeight As Integer
#End Region

#Region "properties"
    <Browsable(True)> _
    Public Property [PrinterName]() As String
        Get
            Return _printerName
        End Get
        Set(ByVal value As String)
            _printerName = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property [PaperSizeKind]() As String
        Get
            Return _paperSizeKind
        End Get
        Set(ByVal value As String)
            _paperSizeKind = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property [PaperWidth]() As Integer
        Get
            Return _paperWidth
        End Get
        Set(ByVal value As Integer)
            _paperWidth = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property [PaperHeight]() As Integer
        Get
            Return _paperHeight
        End Get
        Set(ByVal value As Integer)
            _paperHeight = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property [Landscape]() As Boolean
        Get
            Return _landscape
        End Get
        Set(ByVal value As Boolean)
            _landscape = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property [BoundsWidth]() As Integer
        Get
            Return _boundsWidth
        End Get
        Set(ByVal value As Integer)
            _boundsWidth = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property [BoundsHeight]() As Integer
        Get
            Return _boundsHeight
        End Get
        Set(ByVal value As Integer)
            _boundsHeight = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property [MarginsLeft]() As Integer
        Get
            Return _marginsLeft
        End Get
        Set(ByVal value As Integer)
            _marginsLeft = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property [MarginsRight]() As Integer
        Get
            Return _marginsRight
        End Get
        Set(ByVal value As Integer)
            _marginsRight = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property [MarginsTop]() As Integer
        Get
            Return _marginsTop
        End Get
        Set(ByVal value As Integer)
            _marginsTop = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property [MarginsBottom]() As Integer
        Get
            Return _marginsBottom
        End Get
        Set(ByVal value As Integer)
            _marginsBottom = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the properties above, the printable-area properties carry no Browsable attribute.
    ''' </summary>
    Public Property [PrintableAreaLeft]() As Integer
        Get
            Return _printableAreaLeft
        End Get
        Set(ByVal value As Integer)
            _printableAreaLeft = value
        End Set
    End Property

    Public Property [PrintableAreaTop]() As Integer
        Get
            Return _printableAreaTop
        End Get
        Set(ByVal value As Integer)
            _printableAreaTop = value
        End Set
    End Property

    Public Property [PrintableAreaWidth]() As Integer
        Get
            Return _printableAreaWidth
        End Get
        Set(ByVal value As Integer)
            _printableAreaWidth = value
        End Set
    End Property

    Public Property [PrintableAreaHeight]() As Integer
        Get
            Return _printableAreaHeight
        End Get
        Set(ByVal value As Integer)
            _printableAreaHeight = value
        End Set
    End Property

#End Region

#Region "write to xml"
    ''' <summary>
    ''' Returns the writer it was given so that calls can be chained; a Nothing writer skips the
    ''' write and Nothing comes back.
    ''' </summary>
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing = False Then
            ' The result of the shared writer replaces the local reference, and that result is
            ' what the caller gets.
            writer = XmlUtilities.WriteProperties(writer, Me, "PrintSettings")
        End If
        Return writer
    End Function
#End Region

#Region "read from xml"
    ''' <summary>
    ''' A Nothing iterator leaves every property unchanged, so the defaults above or earlier values
    ''' stay in place.
    ''' </summary>
    Public Sub ReadProperties(ByVal myIterator As XPathNodeIterator)
        If myIterator Is Nothing = False Then
            XmlUtilities.ReadProperties(myIterator, Me, "PrintSettings")
        End If
    End Sub
#End Region
End Class
End Namespace
